<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateRangeControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DateRangeButton = New System.Windows.Forms.RadioButton()
        Me.NoDateRadioButton = New System.Windows.Forms.RadioButton()
        Me.DateWithinButton = New System.Windows.Forms.RadioButton()
        Me.ToDateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.FromDateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.WithinDateComboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.FromDateTimePicker = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.ToDateTimePicker = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlDateRange = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlWithinLast = New System.Windows.Forms.TableLayoutPanel()
        Me.neWithinAmount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.pnlDateOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraValidator1 = New Infragistics.Win.Misc.UltraValidator(Me.components)
        CType(Me.WithinDateComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FromDateTimePicker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToDateTimePicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDateRange.SuspendLayout()
        Me.pnlWithinLast.SuspendLayout()
        CType(Me.neWithinAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDateOptions.SuspendLayout()
        CType(Me.UltraValidator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DateRangeButton
        '
        Me.DateRangeButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DateRangeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateRangeButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DateRangeButton.Location = New System.Drawing.Point(4, 55)
        Me.DateRangeButton.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DateRangeButton.Name = "DateRangeButton"
        Me.DateRangeButton.Size = New System.Drawing.Size(164, 22)
        Me.DateRangeButton.TabIndex = 2
        Me.DateRangeButton.Text = "Date Range:"
        Me.DateRangeButton.UseVisualStyleBackColor = False
        '
        'NoDateRadioButton
        '
        Me.NoDateRadioButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.NoDateRadioButton.Checked = True
        Me.NoDateRadioButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NoDateRadioButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.NoDateRadioButton.Location = New System.Drawing.Point(4, 3)
        Me.NoDateRadioButton.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NoDateRadioButton.Name = "NoDateRadioButton"
        Me.NoDateRadioButton.Size = New System.Drawing.Size(164, 20)
        Me.NoDateRadioButton.TabIndex = 0
        Me.NoDateRadioButton.TabStop = True
        Me.NoDateRadioButton.Text = "None:"
        Me.NoDateRadioButton.UseVisualStyleBackColor = False
        '
        'DateWithinButton
        '
        Me.DateWithinButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DateWithinButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateWithinButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DateWithinButton.Location = New System.Drawing.Point(4, 29)
        Me.DateWithinButton.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DateWithinButton.Name = "DateWithinButton"
        Me.DateWithinButton.Size = New System.Drawing.Size(164, 20)
        Me.DateWithinButton.TabIndex = 1
        Me.DateWithinButton.Text = "Within the last:"
        Me.DateWithinButton.UseVisualStyleBackColor = False
        '
        'ToDateLabel
        '
        Me.ToDateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance4.TextVAlignAsString = "Middle"
        Me.ToDateLabel.Appearance = Appearance4
        Me.ToDateLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.ToDateLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ToDateLabel.Location = New System.Drawing.Point(4, 30)
        Me.ToDateLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ToDateLabel.Name = "ToDateLabel"
        Me.ToDateLabel.Size = New System.Drawing.Size(62, 22)
        Me.ToDateLabel.TabIndex = 83
        Me.ToDateLabel.Text = "to:"
        '
        'FromDateLabel
        '
        Me.FromDateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance10.TextVAlignAsString = "Middle"
        Me.FromDateLabel.Appearance = Appearance10
        Me.FromDateLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.FromDateLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FromDateLabel.Location = New System.Drawing.Point(4, 3)
        Me.FromDateLabel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.FromDateLabel.Name = "FromDateLabel"
        Me.FromDateLabel.Size = New System.Drawing.Size(62, 21)
        Me.FromDateLabel.TabIndex = 79
        Me.FromDateLabel.Text = "from:"
        '
        'WithinDateComboBox
        '
        Me.WithinDateComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Center"
        Me.WithinDateComboBox.Appearance = Appearance5
        Me.WithinDateComboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.WithinDateComboBox.LimitToList = True
        Me.WithinDateComboBox.Location = New System.Drawing.Point(71, 4)
        Me.WithinDateComboBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.WithinDateComboBox.Name = "WithinDateComboBox"
        Me.WithinDateComboBox.Size = New System.Drawing.Size(247, 21)
        Me.WithinDateComboBox.TabIndex = 1
        '
        'FromDateTimePicker
        '
        Me.FromDateTimePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FromDateTimePicker.Location = New System.Drawing.Point(74, 3)
        Me.FromDateTimePicker.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.FromDateTimePicker.MaskInput = "{date} {time}"
        Me.FromDateTimePicker.Name = "FromDateTimePicker"
        Me.FromDateTimePicker.NullText = "<Select From Date>"
        Me.FromDateTimePicker.Size = New System.Drawing.Size(244, 21)
        Me.FromDateTimePicker.TabIndex = 0
        '
        'ToDateTimePicker
        '
        Me.ToDateTimePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToDateTimePicker.Location = New System.Drawing.Point(74, 30)
        Me.ToDateTimePicker.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ToDateTimePicker.MaskInput = "{date} {time}"
        Me.ToDateTimePicker.Name = "ToDateTimePicker"
        Me.ToDateTimePicker.Nullable = False
        Me.ToDateTimePicker.NullText = "<Select To Date>"
        Me.ToDateTimePicker.Size = New System.Drawing.Size(244, 21)
        Me.ToDateTimePicker.TabIndex = 1
        '
        'pnlDateRange
        '
        Me.pnlDateRange.ColumnCount = 2
        Me.pnlDateRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.pnlDateRange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlDateRange.Controls.Add(Me.FromDateLabel, 0, 0)
        Me.pnlDateRange.Controls.Add(Me.ToDateLabel, 0, 1)
        Me.pnlDateRange.Controls.Add(Me.FromDateTimePicker, 1, 0)
        Me.pnlDateRange.Controls.Add(Me.ToDateTimePicker, 1, 1)
        Me.pnlDateRange.Location = New System.Drawing.Point(178, 35)
        Me.pnlDateRange.Name = "pnlDateRange"
        Me.pnlDateRange.RowCount = 2
        Me.pnlDateRange.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlDateRange.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlDateRange.Size = New System.Drawing.Size(322, 55)
        Me.pnlDateRange.TabIndex = 2
        Me.pnlDateRange.Visible = False
        '
        'pnlWithinLast
        '
        Me.pnlWithinLast.ColumnCount = 2
        Me.pnlWithinLast.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.pnlWithinLast.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlWithinLast.Controls.Add(Me.WithinDateComboBox, 1, 0)
        Me.pnlWithinLast.Controls.Add(Me.neWithinAmount, 0, 0)
        Me.pnlWithinLast.Location = New System.Drawing.Point(178, 3)
        Me.pnlWithinLast.Name = "pnlWithinLast"
        Me.pnlWithinLast.RowCount = 1
        Me.pnlWithinLast.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlWithinLast.Size = New System.Drawing.Size(322, 29)
        Me.pnlWithinLast.TabIndex = 1
        Me.pnlWithinLast.Visible = False
        '
        'neWithinAmount
        '
        Me.neWithinAmount.AlwaysInEditMode = True
        Me.neWithinAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neWithinAmount.Location = New System.Drawing.Point(3, 4)
        Me.neWithinAmount.MinValue = 1
        Me.neWithinAmount.Name = "neWithinAmount"
        Me.neWithinAmount.Nullable = True
        Me.neWithinAmount.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neWithinAmount.Size = New System.Drawing.Size(61, 21)
        Me.neWithinAmount.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neWithinAmount.TabIndex = 0
        '
        'pnlDateOptions
        '
        Me.pnlDateOptions.ColumnCount = 1
        Me.pnlDateOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlDateOptions.Controls.Add(Me.NoDateRadioButton, 0, 0)
        Me.pnlDateOptions.Controls.Add(Me.DateWithinButton, 0, 1)
        Me.pnlDateOptions.Controls.Add(Me.DateRangeButton, 0, 2)
        Me.pnlDateOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlDateOptions.Name = "pnlDateOptions"
        Me.pnlDateOptions.RowCount = 3
        Me.pnlDateOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.pnlDateOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.pnlDateOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.pnlDateOptions.Size = New System.Drawing.Size(172, 80)
        Me.pnlDateOptions.TabIndex = 0
        '
        'UltraValidator1
        '
        Me.UltraValidator1.ValidationTrigger = CType(3, Infragistics.Win.Misc.ValidationTrigger)
        '
        'DateRangeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlDateOptions)
        Me.Controls.Add(Me.pnlWithinLast)
        Me.Controls.Add(Me.pnlDateRange)
        Me.Name = "DateRangeControl"
        Me.Size = New System.Drawing.Size(504, 80)
        CType(Me.WithinDateComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FromDateTimePicker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToDateTimePicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDateRange.ResumeLayout(False)
        Me.pnlDateRange.PerformLayout()
        Me.pnlWithinLast.ResumeLayout(False)
        Me.pnlWithinLast.PerformLayout()
        CType(Me.neWithinAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDateOptions.ResumeLayout(False)
        CType(Me.UltraValidator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DateRangeButton As System.Windows.Forms.RadioButton
    Friend WithEvents NoDateRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DateWithinButton As System.Windows.Forms.RadioButton
    Friend WithEvents ToDateLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents FromDateLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents WithinDateComboBox As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents FromDateTimePicker As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents ToDateTimePicker As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents pnlDateRange As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlWithinLast As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents neWithinAmount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents pnlDateOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UltraValidator1 As Infragistics.Win.Misc.UltraValidator
End Class
