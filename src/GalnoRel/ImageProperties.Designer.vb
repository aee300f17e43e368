<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageProperties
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
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents RotateImageLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LabelTemplateGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents StaticTemplateOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtStatic As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PreviewGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblImageSize As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Browse")
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.RotateImageLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.LabelTemplateGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtStatic = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.StaticTemplateOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cboTemplate = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PreviewGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pnlPreviewImage = New Infragistics.Win.Misc.UltraPanel()
        Me.lblImageSize = New Infragistics.Win.Misc.UltraLabel()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DesignerLocationProperties21 = New GalnoRel.DesignerLocationProperties2()
        Me.cboRotate = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.LabelTemplateGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LabelTemplateGroupBox.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.txtStatic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroupBox.SuspendLayout()
        Me.pnlPreviewImage.ClientArea.SuspendLayout()
        Me.pnlPreviewImage.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cboRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Appearance18.TextVAlignAsString = "Middle"
        Me.NameLabel.Appearance = Appearance18
        Me.NameLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(8, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(48, 23)
        Me.NameLabel.TabIndex = 42
        Me.NameLabel.Text = "Name:"
        '
        'RotateImageLabel
        '
        Appearance19.TextVAlignAsString = "Middle"
        Me.RotateImageLabel.Appearance = Appearance19
        Me.RotateImageLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.RotateImageLabel.Location = New System.Drawing.Point(8, 33)
        Me.RotateImageLabel.Name = "RotateImageLabel"
        Me.RotateImageLabel.Size = New System.Drawing.Size(48, 23)
        Me.RotateImageLabel.TabIndex = 46
        Me.RotateImageLabel.Text = "Rotate:"
        '
        'LabelTemplateGroupBox
        '
        Me.LabelTemplateGroupBox.Controls.Add(Me.TableLayoutPanel1)
        Me.LabelTemplateGroupBox.Location = New System.Drawing.Point(8, 62)
        Me.LabelTemplateGroupBox.Name = "LabelTemplateGroupBox"
        Me.LabelTemplateGroupBox.Size = New System.Drawing.Size(288, 72)
        Me.LabelTemplateGroupBox.TabIndex = 47
        Me.LabelTemplateGroupBox.Text = "TEMPLATE OPTIONS"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.56028!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.43971!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtStatic, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.StaticTemplateOptionSet, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboTemplate, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(282, 53)
        Me.TableLayoutPanel1.TabIndex = 57
        '
        'txtStatic
        '
        Me.txtStatic.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton5.Key = "Browse"
        EditorButton5.Text = "Browse"
        Me.txtStatic.ButtonsRight.Add(EditorButton5)
        Me.txtStatic.Location = New System.Drawing.Point(91, 3)
        Me.txtStatic.Name = "txtStatic"
        Me.txtStatic.Size = New System.Drawing.Size(188, 21)
        Me.txtStatic.TabIndex = 28
        '
        'StaticTemplateOptionSet
        '
        Me.StaticTemplateOptionSet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaticTemplateOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem4.DataValue = "Default Item"
        ValueListItem4.DisplayText = "Static"
        ValueListItem5.DataValue = "ValueListItem1"
        ValueListItem5.DisplayText = "Template"
        Me.StaticTemplateOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.StaticTemplateOptionSet.ItemSpacingVertical = 8
        Me.StaticTemplateOptionSet.Location = New System.Drawing.Point(3, 3)
        Me.StaticTemplateOptionSet.Name = "StaticTemplateOptionSet"
        Me.TableLayoutPanel1.SetRowSpan(Me.StaticTemplateOptionSet, 2)
        Me.StaticTemplateOptionSet.Size = New System.Drawing.Size(82, 47)
        Me.StaticTemplateOptionSet.TabIndex = 0
        Me.StaticTemplateOptionSet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cboTemplate
        '
        Me.cboTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplate.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboTemplate.Location = New System.Drawing.Point(91, 29)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(188, 21)
        Me.cboTemplate.TabIndex = 29
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(64, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.NullText = "Name or Description"
        Me.txtName.Size = New System.Drawing.Size(227, 21)
        Me.txtName.TabIndex = 48
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Controls.Add(Me.pnlPreviewImage)
        Me.PreviewGroupBox.Location = New System.Drawing.Point(6, 232)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(284, 168)
        Me.PreviewGroupBox.TabIndex = 53
        Me.PreviewGroupBox.Text = "PREVIEW IMAGE"
        '
        'pnlPreviewImage
        '
        Me.pnlPreviewImage.ClientArea.Controls.Add(Me.lblImageSize)
        Me.pnlPreviewImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPreviewImage.Location = New System.Drawing.Point(3, 16)
        Me.pnlPreviewImage.Name = "pnlPreviewImage"
        Me.pnlPreviewImage.Size = New System.Drawing.Size(278, 149)
        Me.pnlPreviewImage.TabIndex = 2
        '
        'lblImageSize
        '
        Me.lblImageSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.TextHAlignAsString = "Right"
        Appearance24.TextVAlignAsString = "Bottom"
        Me.lblImageSize.Appearance = Appearance24
        Me.lblImageSize.Location = New System.Drawing.Point(87, 123)
        Me.lblImageSize.Name = "lblImageSize"
        Me.lblImageSize.Size = New System.Drawing.Size(188, 23)
        Me.lblImageSize.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(136, 407)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 54
        Me.OkButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(217, 406)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 55
        Me.CancelButton.Text = "&CANCEL"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.DesignerLocationProperties21)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(8, 137)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(230, 89)
        Me.UltraGroupBox1.TabIndex = 56
        Me.UltraGroupBox1.Text = "LOCATION"
        '
        'DesignerLocationProperties21
        '
        Me.DesignerLocationProperties21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerLocationProperties21.Location = New System.Drawing.Point(3, 16)
        Me.DesignerLocationProperties21.Name = "DesignerLocationProperties21"
        Me.DesignerLocationProperties21.Size = New System.Drawing.Size(224, 70)
        Me.DesignerLocationProperties21.TabIndex = 0
        '
        'cboRotate
        '
        Me.cboRotate.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboRotate.Location = New System.Drawing.Point(64, 35)
        Me.cboRotate.Name = "cboRotate"
        Me.cboRotate.Nullable = False
        Me.cboRotate.Size = New System.Drawing.Size(84, 21)
        Me.cboRotate.TabIndex = 57
        '
        'ImageProperties
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(298, 435)
        Me.Controls.Add(Me.cboRotate)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.PreviewGroupBox)
        Me.Controls.Add(Me.LabelTemplateGroupBox)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.RotateImageLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImageProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Image Properties"
        CType(Me.LabelTemplateGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LabelTemplateGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.txtStatic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroupBox.ResumeLayout(False)
        Me.pnlPreviewImage.ClientArea.ResumeLayout(False)
        Me.pnlPreviewImage.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.cboRotate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cboRotate As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboTemplate As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents pnlPreviewImage As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents DesignerLocationProperties21 As GalnoRel.DesignerLocationProperties2
End Class
