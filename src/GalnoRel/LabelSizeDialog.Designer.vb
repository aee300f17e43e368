<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelSizeDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblSelectLabelSize = New Infragistics.Win.Misc.UltraLabel()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.layoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblWidth = New Infragistics.Win.Misc.UltraLabel()
        Me.lblHeight = New Infragistics.Win.Misc.UltraLabel()
        Me.neWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblMetricWidth = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMetricHeight = New Infragistics.Win.Misc.UltraLabel()
        Me.neHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblStandardSize = New Infragistics.Win.Misc.UltraLabel()
        Me.cboStandardSize = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.layoutMain.SuspendLayout()
        CType(Me.neWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStandardSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSelectLabelSize
        '
        Me.lblSelectLabelSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblSelectLabelSize.Appearance = Appearance1
        Me.lblSelectLabelSize.BackColorInternal = System.Drawing.Color.Transparent
        Me.layoutMain.SetColumnSpan(Me.lblSelectLabelSize, 2)
        Me.lblSelectLabelSize.Location = New System.Drawing.Point(3, 3)
        Me.lblSelectLabelSize.Name = "UltraLabel1"
        Me.lblSelectLabelSize.Size = New System.Drawing.Size(154, 23)
        Me.lblSelectLabelSize.TabIndex = 1
        Me.lblSelectLabelSize.Text = "Select Label Size:"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(79, 4)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(77, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(162, 4)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(72, 23)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "&CANCEL"
        '
        'layoutMain
        '
        Me.layoutMain.ColumnCount = 3
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.61446!))
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.38554!))
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.layoutMain.Controls.Add(Me.lblSelectLabelSize, 0, 0)
        Me.layoutMain.Controls.Add(Me.lblWidth, 0, 3)
        Me.layoutMain.Controls.Add(Me.lblHeight, 0, 4)
        Me.layoutMain.Controls.Add(Me.neWidth, 1, 3)
        Me.layoutMain.Controls.Add(Me.lblMetricWidth, 2, 3)
        Me.layoutMain.Controls.Add(Me.lblMetricHeight, 2, 4)
        Me.layoutMain.Controls.Add(Me.neHeight, 1, 4)
        Me.layoutMain.Controls.Add(Me.lblStandardSize, 0, 1)
        Me.layoutMain.Controls.Add(Me.cboStandardSize, 1, 1)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.layoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMain.Location = New System.Drawing.Point(0, 0)
        Me.layoutMain.Name = "layoutMain"
        Me.layoutMain.RowCount = 7
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.layoutMain.Size = New System.Drawing.Size(237, 177)
        Me.layoutMain.TabIndex = 4
        '
        'lblWidth
        '
        Me.lblWidth.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblWidth.Appearance = Appearance2
        Me.lblWidth.Location = New System.Drawing.Point(3, 81)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(80, 23)
        Me.lblWidth.TabIndex = 3
        Me.lblWidth.Text = "Width:"
        '
        'lblHeight
        '
        Me.lblHeight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblHeight.Appearance = Appearance3
        Me.lblHeight.Location = New System.Drawing.Point(3, 110)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(80, 23)
        Me.lblHeight.TabIndex = 4
        Me.lblHeight.Text = "Height:"
        '
        'neWidth
        '
        Me.neWidth.AlwaysInEditMode = True
        Me.neWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neWidth.Location = New System.Drawing.Point(89, 82)
        Me.neWidth.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.neWidth.MaxValue = 8.5R
        Me.neWidth.MinValue = 0
        Me.neWidth.Name = "neWidth"
        Me.neWidth.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.neWidth.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neWidth.Size = New System.Drawing.Size(68, 21)
        Me.neWidth.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neWidth.SpinIncrement = 0.5R
        Me.neWidth.TabIndex = 1
        '
        'lblMetricWidth
        '
        Me.lblMetricWidth.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblMetricWidth.Appearance = Appearance4
        Me.lblMetricWidth.Location = New System.Drawing.Point(163, 81)
        Me.lblMetricWidth.Name = "lblMetricWidth"
        Me.lblMetricWidth.Size = New System.Drawing.Size(71, 23)
        Me.lblMetricWidth.TabIndex = 6
        Me.lblMetricWidth.Text = "inches"
        '
        'lblMetricHeight
        '
        Me.lblMetricHeight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblMetricHeight.Appearance = Appearance5
        Me.lblMetricHeight.Location = New System.Drawing.Point(163, 110)
        Me.lblMetricHeight.Name = "lblMetricHeight"
        Me.lblMetricHeight.Size = New System.Drawing.Size(71, 23)
        Me.lblMetricHeight.TabIndex = 7
        Me.lblMetricHeight.Text = "inches"
        '
        'neHeight
        '
        Me.neHeight.AlwaysInEditMode = True
        Me.neHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.neHeight.Location = New System.Drawing.Point(89, 111)
        Me.neHeight.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.neHeight.MaxValue = 14.0R
        Me.neHeight.MinValue = 0
        Me.neHeight.Name = "neHeight"
        Me.neHeight.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.neHeight.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.neHeight.Size = New System.Drawing.Size(68, 21)
        Me.neHeight.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.neHeight.SpinIncrement = 0.5R
        Me.neHeight.TabIndex = 2
        '
        'lblStandardSize
        '
        Me.lblStandardSize.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblStandardSize.Appearance = Appearance6
        Me.lblStandardSize.Location = New System.Drawing.Point(3, 32)
        Me.lblStandardSize.Name = "UltraLabel5"
        Me.lblStandardSize.Size = New System.Drawing.Size(80, 23)
        Me.lblStandardSize.TabIndex = 9
        Me.lblStandardSize.Text = "Standard Size:"
        '
        'cboStandardSize
        '
        Me.cboStandardSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.layoutMain.SetColumnSpan(Me.cboStandardSize, 2)
        Me.cboStandardSize.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboStandardSize.Location = New System.Drawing.Point(89, 33)
        Me.cboStandardSize.Name = "cboStandardSize"
        Me.cboStandardSize.Size = New System.Drawing.Size(145, 21)
        Me.cboStandardSize.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.layoutMain.SetColumnSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.UltraLabel6, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 58)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(237, 20)
        Me.TableLayoutPanel3.TabIndex = 11
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.Black
        Me.UltraLabel6.Appearance = Appearance7
        Me.UltraLabel6.Location = New System.Drawing.Point(18, 9)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(201, 2)
        Me.UltraLabel6.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.layoutMain.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.CancelButton, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.OkButton, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 146)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(237, 31)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'LabelSizeDialog
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(237, 177)
        Me.Controls.Add(Me.layoutMain)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LabelSizeDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Label..."
        Me.TopMost = True
        Me.layoutMain.ResumeLayout(False)
        Me.layoutMain.PerformLayout()
        CType(Me.neWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStandardSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSelectLabelSize As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents layoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblWidth As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeight As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMetricWidth As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMetricHeight As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents neHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblStandardSize As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboStandardSize As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
End Class
