<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddAssetFlagDialog2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        Try
            If Me.Icon IsNot Nothing Then Me.Icon.Dispose()
        Catch ex As Exception
        Finally
            Me.Icon = Nothing
        End Try
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents layoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UltraValidator1 As Infragistics.Win.Misc.UltraValidator
    Friend WithEvents FlagEndDateTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents FlagStartDateTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents FlagEndLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents FlagStartLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DescriptionLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FlagOwnerBox As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ActiveFlagBox As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FlagEndDateTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.FlagStartDateTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.FlagEndLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.FlagStartLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DescriptionLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.FlagOwnerBox = New Infragistics.Win.Misc.UltraLabel()
        Me.ActiveFlagBox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.layoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAssetId = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlagOwnerLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAssetId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraValidator1 = New Infragistics.Win.Misc.UltraValidator(Me.components)
        CType(Me.FlagEndDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagStartDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActiveFlagBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMain.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Appearance22.ForeColor = System.Drawing.Color.Gray
        Appearance22.TextHAlignAsString = "Center"
        Appearance22.TextVAlignAsString = "Middle"
        Me.txtDescription.NullTextAppearance = Appearance22
        Me.layoutMain.SetRowSpan(Me.txtDescription, 2)
        Me.txtDescription.Size = New System.Drawing.Size(225, 46)
        Me.txtDescription.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.TextVAlignAsString = "Bottom"
        Me.DescriptionLabel.Appearance = Appearance26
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
        'FlagOwnerBox
        '
        Me.FlagOwnerBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.TextVAlignAsString = "Middle"
        Me.FlagOwnerBox.Appearance = Appearance29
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
        Me.layoutMain.Controls.Add(Me.lblAssetId, 0, 0)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.layoutMain.Controls.Add(Me.DescriptionLabel, 0, 3)
        Me.layoutMain.Controls.Add(Me.txtDescription, 0, 4)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel3, 0, 7)
        Me.layoutMain.Controls.Add(Me.TableLayoutPanel4, 0, 8)
        Me.layoutMain.Controls.Add(Me.txtAssetId, 0, 1)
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
        'lblAssetId
        '
        Me.lblAssetId.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.TextVAlignAsString = "Bottom"
        Me.lblAssetId.Appearance = Appearance27
        Me.lblAssetId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAssetId.Location = New System.Drawing.Point(3, 3)
        Me.lblAssetId.Name = "lblAssetId"
        Me.lblAssetId.Size = New System.Drawing.Size(225, 20)
        Me.lblAssetId.TabIndex = 35
        Me.lblAssetId.Text = "Asset #:"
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
        Appearance24.TextVAlignAsString = "Middle"
        Me.FlagOwnerLabel.Appearance = Appearance24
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
        'txtAssetId
        '
        Me.txtAssetId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAssetId.Location = New System.Drawing.Point(3, 29)
        Me.txtAssetId.Name = "txtAssetId"
        Me.txtAssetId.Size = New System.Drawing.Size(225, 21)
        Me.txtAssetId.TabIndex = 0
        '
        'AddAssetFlagDialog2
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
        Me.Name = "AddAssetFlagDialog2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Item Alert..."
        CType(Me.FlagEndDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagStartDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActiveFlagBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMain.ResumeLayout(False)
        Me.layoutMain.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.txtAssetId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraValidator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlagOwnerLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAssetId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAssetId As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
