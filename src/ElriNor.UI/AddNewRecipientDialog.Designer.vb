<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddNewRecipientDialog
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Leave blank for an auto-generated ID.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.layoutRecipInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.lblType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmailAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.IDLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmpID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.opRecipientType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.RecipVarGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.layoutRecipVars = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOk = New Infragistics.Win.Misc.UltraButton()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraValidator1 = New Infragistics.Win.Misc.UltraValidator(Me.components)
        Me.layoutRecipInfo.SuspendLayout()
        CType(Me.txtEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opRecipientType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecipVarGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RecipVarGroupBox.SuspendLayout()
        CType(Me.UltraValidator1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout()
        '
        'layoutRecipInfo
        '
        Me.layoutRecipInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.layoutRecipInfo.ColumnCount = 3
        Me.layoutRecipInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.39655!))
        Me.layoutRecipInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.60345!))
        Me.layoutRecipInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120!))
        Me.layoutRecipInfo.Controls.Add(Me.lblType, 0, 0)
        Me.layoutRecipInfo.Controls.Add(Me.lblEmailAddress, 0, 3)
        Me.layoutRecipInfo.Controls.Add(Me.txtEmailAddress, 1, 3)
        Me.layoutRecipInfo.Controls.Add(Me.NameLabel, 0, 2)
        Me.layoutRecipInfo.Controls.Add(Me.txtLastName, 1, 2)
        Me.layoutRecipInfo.Controls.Add(Me.txtFirstName, 2, 2)
        Me.layoutRecipInfo.Controls.Add(Me.IDLabel, 0, 1)
        Me.layoutRecipInfo.Controls.Add(Me.txtEmpID, 1, 1)
        Me.layoutRecipInfo.Controls.Add(Me.opRecipientType, 1, 0)
        Me.layoutRecipInfo.Location = New System.Drawing.Point(5, 40)
        Me.layoutRecipInfo.Name = "layoutRecipInfo"
        Me.layoutRecipInfo.RowCount = 4
        Me.layoutRecipInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.layoutRecipInfo.Size = New System.Drawing.Size(331, 123)
        Me.layoutRecipInfo.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblType.Appearance = Appearance2
        Me.lblType.Location = New System.Drawing.Point(3, 3)
        Me.lblType.Name = "UltraLabel2"
        Me.lblType.Size = New System.Drawing.Size(87, 24)
        Me.lblType.TabIndex = 10
        Me.lblType.Text = "Type:"
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblEmailAddress.Appearance = Appearance3
        Me.lblEmailAddress.Location = New System.Drawing.Point(3, 93)
        Me.lblEmailAddress.Name = "UltraLabel1"
        Me.lblEmailAddress.Size = New System.Drawing.Size(87, 27)
        Me.lblEmailAddress.TabIndex = 8
        Me.lblEmailAddress.Text = "E-Mail Address:"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtEmailAddress.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.layoutRecipInfo.SetColumnSpan(Me.txtEmailAddress, 2)
        Me.txtEmailAddress.Location = New System.Drawing.Point(96, 97)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.NullText = "E-Mail Address:"
        Appearance4.ForeColor = System.Drawing.Color.DarkGray
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.txtEmailAddress.NullTextAppearance = Appearance4
        Me.txtEmailAddress.Size = New System.Drawing.Size(232, 19)
        Me.txtEmailAddress.TabIndex = 4
        '
        'NameLabel
        '
        Me.NameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.NameLabel.Appearance = Appearance5
        Me.NameLabel.Location = New System.Drawing.Point(3, 63)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(87, 24)
        Me.NameLabel.TabIndex = 7
        Me.NameLabel.Text = "Name:"
        '
        'txtLastName
        '
        Me.txtLastName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtLastName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtLastName.Location = New System.Drawing.Point(96, 65)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.NullText = "Last Name"
        Appearance7.ForeColor = System.Drawing.Color.DarkGray
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.txtLastName.NullTextAppearance = Appearance7
        Me.txtLastName.Size = New System.Drawing.Size(111, 19)
        Me.txtLastName.TabIndex = 2
        '
        'txtFirstName
        '
        Me.txtFirstName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtFirstName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFirstName.Location = New System.Drawing.Point(213, 65)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.NullText = "First Name"
        Appearance6.ForeColor = System.Drawing.Color.DarkGray
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.txtFirstName.NullTextAppearance = Appearance6
        Me.txtFirstName.Size = New System.Drawing.Size(115, 19)
        Me.txtFirstName.TabIndex = 3
        '
        'IDLabel
        '
        Me.IDLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Appearance12.TextVAlignAsString = "Middle"
        Me.IDLabel.Appearance = Appearance12
        Me.IDLabel.Location = New System.Drawing.Point(3, 33)
        Me.IDLabel.Name = "IDLabel"
        Me.IDLabel.Size = New System.Drawing.Size(87, 24)
        Me.IDLabel.TabIndex = 6
        Me.IDLabel.Text = "Identification ID:"
        '
        'txtEmpID
        '
        Me.txtEmpID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtEmpID.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.layoutRecipInfo.SetColumnSpan(Me.txtEmpID, 2)
        Me.txtEmpID.Location = New System.Drawing.Point(96, 35)
        Me.txtEmpID.Name = "txtEmpID"
        Me.txtEmpID.NullText = "ID"
        Appearance13.ForeColor = System.Drawing.Color.DarkGray
        Appearance13.TextHAlignAsString = "Center"
        Appearance13.TextVAlignAsString = "Middle"
        Me.txtEmpID.NullTextAppearance = Appearance13
        Me.txtEmpID.Size = New System.Drawing.Size(232, 19)
        Me.txtEmpID.TabIndex = 1
        UltraToolTipInfo1.ToolTipText = "Leave blank for an auto-generated ID."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmpID, UltraToolTipInfo1)
        '
        'opRecipientType
        '
        Me.opRecipientType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Me.opRecipientType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.layoutRecipInfo.SetColumnSpan(Me.opRecipientType, 2)
        Me.opRecipientType.ItemSpacingVertical = 10
        Me.opRecipientType.Location = New System.Drawing.Point(96, 3)
        Me.opRecipientType.Name = "opRecipientType"
        Me.opRecipientType.Size = New System.Drawing.Size(232, 24)
        Me.opRecipientType.TabIndex = 0
        '
        'RecipVarGroupBox
        '
        Me.RecipVarGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.RecipVarGroupBox.Controls.Add(Me.layoutRecipVars)
        Me.RecipVarGroupBox.Location = New System.Drawing.Point(5, 169)
        Me.RecipVarGroupBox.Name = "RecipVarGroupBox"
        Me.RecipVarGroupBox.Size = New System.Drawing.Size(331, 268)
        Me.RecipVarGroupBox.TabIndex = 1
        Me.RecipVarGroupBox.Text = "Other Information:"
        '
        'layoutRecipVars
        '
        Me.layoutRecipVars.ColumnCount = 2
        Me.layoutRecipVars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.layoutRecipVars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.layoutRecipVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutRecipVars.Location = New System.Drawing.Point(3, 16)
        Me.layoutRecipVars.Name = "layoutRecipVars"
        Me.layoutRecipVars.RowCount = 10
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.layoutRecipVars.Size = New System.Drawing.Size(325, 249)
        Me.layoutRecipVars.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(257, 447)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(165, 447)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&OK"
        '
        'UltraFormattedLinkLabel1
        '
        Me.UltraFormattedLinkLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(5, 11)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(331, 23)
        Me.UltraFormattedLinkLabel1.TabIndex = 21
        Me.UltraFormattedLinkLabel1.TabStop = True
        Me.UltraFormattedLinkLabel1.Value = "This screen allows you to add a new recipient."
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'AddNewRecipientDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 473)
        Me.Controls.Add(Me.UltraFormattedLinkLabel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.RecipVarGroupBox)
        Me.Controls.Add(Me.layoutRecipInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "AddNewRecipientDialog"
        Me.Text = "Add New Recipient"
        Me.layoutRecipInfo.ResumeLayout(false)
        Me.layoutRecipInfo.PerformLayout
        CType(Me.txtEmailAddress, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtEmpID, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.opRecipientType, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.RecipVarGroupBox, System.ComponentModel.ISupportInitialize).EndInit
        Me.RecipVarGroupBox.ResumeLayout(false)
        CType(Me.UltraValidator1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents layoutRecipInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IDLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFirstName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEmailAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmpID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLastName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents opRecipientType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents RecipVarGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents layoutRecipVars As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents lblType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraValidator1 As Infragistics.Win.Misc.UltraValidator
End Class
