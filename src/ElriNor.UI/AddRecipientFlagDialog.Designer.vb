<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AddRecipientFlagDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        Try
            If Me.Icon IsNot Nothing Then
                Me.Icon.Dispose()
            End If
        Catch ex As Exception
        Finally
            Me.Icon = Nothing
        End Try
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FlagEndDateTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents FlagStartDateTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents FlagEndLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents FlagStartLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DescriptionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboRecipient As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents FlagOwnerBox As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ActiveFlagBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents layoutMain As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents UltraValidator1 As Infragistics.Win.Misc.UltraValidator

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FlagEndDateTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.FlagStartDateTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.FlagEndLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.FlagStartLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DescriptionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.cboRecipient = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.FlagOwnerBox = New Infragistics.Win.Misc.UltraLabel()
        Me.ActiveFlagBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.layoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.RecipientLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlagOwnerLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraValidator1 = New Infragistics.Win.Misc.UltraValidator(Me.components)
        CType(Me.FlagEndDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagStartDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecipient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActiveFlagBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMain.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.UltraValidator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlagEndDateTime
        '
        Me.FlagEndDateTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlagEndDateTime.Location = New System.Drawing.Point(80, 3)
        Me.FlagEndDateTime.MaskInput = "{LOC}mm/dd/yyyy hh:mm:ss tt"
        Me.FlagEndDateTime.Name = "FlagEndDateTime"
        Me.FlagEndDateTime.Size = New System.Drawing.Size(148, 21)
        Me.FlagEndDateTime.TabIndex = 13
        '
        'FlagStartDateTime
        '
        Me.FlagStartDateTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlagStartDateTime.Location = New System.Drawing.Point(80, 3)
        Me.FlagStartDateTime.MaskInput = "{LOC}mm/dd/yyyy hh:mm:ss tt"
        Me.FlagStartDateTime.Name = "FlagStartDateTime"
        Me.FlagStartDateTime.Size = New System.Drawing.Size(148, 21)
        Me.FlagStartDateTime.TabIndex = 12
        '
        'FlagEndLabel
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.FlagEndLabel.Appearance = Appearance1
        Me.FlagEndLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.FlagEndLabel.Location = New System.Drawing.Point(3, 3)
        Me.FlagEndLabel.Name = "FlagEndLabel"
        Me.FlagEndLabel.Size = New System.Drawing.Size(68, 20)
        Me.FlagEndLabel.TabIndex = 11
        Me.FlagEndLabel.Text = "End Date:"
        '
        'FlagStartLabel
        '
        Me.FlagStartLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextVAlignAsString = "Middle"
        Me.FlagStartLabel.Appearance = Appearance2
        Me.FlagStartLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.FlagStartLabel.Location = New System.Drawing.Point(3, 3)
        Me.FlagStartLabel.Name = "FlagStartLabel"
        Me.FlagStartLabel.Size = New System.Drawing.Size(71, 20)
        Me.FlagStartLabel.TabIndex = 10
        Me.FlagStartLabel.Text = "Start Date:"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(3, 107)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.NullText = "<enter your alert description here>"
        Appearance3.ForeColor = System.Drawing.Color.Gray
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.txtDescription.NullTextAppearance = Appearance3
        Me.layoutMain.SetRowSpan(Me.txtDescription, 2)
        Me.txtDescription.Size = New System.Drawing.Size(225, 46)
        Me.txtDescription.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextVAlignAsString = "Bottom"
        Me.DescriptionLabel.Appearance = Appearance4
        Me.DescriptionLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 81)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(225, 20)
        Me.DescriptionLabel.TabIndex = 8
        Me.DescriptionLabel.Text = "Alert Description:"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(157, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(71, 25)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "CANCEL"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(80, 3)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(71, 25)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "&OK"
        '
        'cboRecipient
        '
        Me.cboRecipient.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRecipient.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboRecipient.Location = New System.Drawing.Point(3, 29)
        Me.cboRecipient.Name = "cboRecipient"
        Me.cboRecipient.Size = New System.Drawing.Size(225, 22)
        Me.cboRecipient.TabIndex = 0
        '
        'FlagOwnerBox
        '
        Me.FlagOwnerBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextVAlignAsString = "Middle"
        Me.FlagOwnerBox.Appearance = Appearance5
        Me.FlagOwnerBox.BackColorInternal = System.Drawing.Color.Transparent
        Me.FlagOwnerBox.Location = New System.Drawing.Point(88, 3)
        Me.FlagOwnerBox.Name = "FlagOwnerBox"
        Me.FlagOwnerBox.Size = New System.Drawing.Size(140, 20)
        Me.FlagOwnerBox.TabIndex = 20
        '
        'ActiveFlagBox
        '
        Me.ActiveFlagBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActiveFlagBox.Checked = True
        Me.ActiveFlagBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ActiveFlagBox.Location = New System.Drawing.Point(3, 3)
        Me.ActiveFlagBox.Name = "ActiveFlagBox"
        Me.ActiveFlagBox.Size = New System.Drawing.Size(71, 25)
        Me.ActiveFlagBox.TabIndex = 0
        Me.ActiveFlagBox.Text = "Active"
        '
        'layoutMain
        '
        Me.layoutMain.ColumnCount = 1
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layoutMain.Controls.Add(Me.RecipientLabel, 0, 0)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.layoutMain.Controls.Add(Me.DescriptionLabel, 0, 3)
        Me.layoutMain.Controls.Add(Me.txtDescription, 0, 4)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel3, 0, 7)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel4, 0, 8)
        Me.layoutMain.Controls.Add(Me.cboRecipient, 0, 1)
        Me.layoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMain.Location = New System.Drawing.Point(0, 0)
        Me.layoutMain.Name = "layoutMain"
        Me.layoutMain.RowCount = 9
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.layoutMain.Size = New System.Drawing.Size(231, 239)
        Me.layoutMain.TabIndex = 34
        '
        'RecipientLabel
        '
        Me.RecipientLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        appearance9.TextVAlignAsString = "Bottom"
        Me.RecipientLabel.Appearance = appearance9
        Me.RecipientLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.RecipientLabel.Location = New System.Drawing.Point(3, 3)
        Me.RecipientLabel.Name = "RecipientLabel"
        Me.RecipientLabel.Size = New System.Drawing.Size(225, 20)
        Me.RecipientLabel.TabIndex = 35
        Me.RecipientLabel.Text = "Person/Place Name:"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.79654!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 63.20346!))
        Me.TableLayoutPanel5.Controls.Add(Me.FlagOwnerBox, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.FlagOwnerLabel, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 52)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(231, 26)
        Me.TableLayoutPanel5.TabIndex = 24
        '
        'FlagOwnerLabel
        '
        Me.FlagOwnerLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        appearance8.TextVAlignAsString = "Middle"
        Me.FlagOwnerLabel.Appearance = appearance8
        Me.FlagOwnerLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.FlagOwnerLabel.Location = New System.Drawing.Point(3, 3)
        Me.FlagOwnerLabel.Name = "FlagOwnerLabel"
        Me.FlagOwnerLabel.Size = New System.Drawing.Size(79, 20)
        Me.FlagOwnerLabel.TabIndex = 21
        Me.FlagOwnerLabel.Text = "Alert Owner:"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.66666!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlagStartLabel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FlagStartDateTime, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 156)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(231, 26)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.66666!))
        Me.TableLayoutPanel3.Controls.Add(Me.FlagEndLabel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FlagEndDateTime, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 182)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(231, 26)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.Controls.Add(Me.ActiveFlagBox, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CancelButton, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.OkButton, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 208)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(231, 31)
        Me.TableLayoutPanel4.TabIndex = 4
        '
        'AddRecipientFlagDialog
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(231, 239)
        Me.Controls.Add(Me.layoutMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddRecipientFlagDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Recipient Alert..."
        CType(Me.FlagEndDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagStartDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecipient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActiveFlagBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMain.ResumeLayout(False)
        Me.layoutMain.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.UltraValidator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FlagOwnerLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents RecipientLabel As Infragistics.Win.Misc.UltraLabel

End Class
