Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelProperties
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
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents NameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents FontLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TextAlignLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFont As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelTemplateGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents StaticTemplateOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtStaticText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelPreviewGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OkButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DesignerLocationProperties1 As DesignerLocationProperties
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("SelectFont")
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.NameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.FontLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TextAlignLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFont = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelTemplateGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TemplateDropdown = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.StaticTemplateOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtStaticText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelPreviewGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.OkButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboTextAlign = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelProperties_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboRotation = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me._LabelProperties_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._LabelProperties_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._LabelProperties_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._LabelProperties_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.DesignerLocationProperties1 = New GalnoRel.DesignerLocationProperties()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelTemplateGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LabelTemplateGroupBox.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStaticText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelPreviewGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cboTextAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LabelProperties_Fill_Panel.ClientArea.SuspendLayout()
        Me.LabelProperties_Fill_Panel.SuspendLayout()
        CType(Me.cboRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Appearance14.TextVAlignAsString = "Middle"
        Me.NameLabel.Appearance = Appearance14
        Me.NameLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(8, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(40, 20)
        Me.NameLabel.TabIndex = 17
        Me.NameLabel.Text = "Name:"
        '
        'FontLabel
        '
        Appearance15.TextVAlignAsString = "Middle"
        Me.FontLabel.Appearance = Appearance15
        Me.FontLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.FontLabel.Location = New System.Drawing.Point(8, 33)
        Me.FontLabel.Name = "FontLabel"
        Me.FontLabel.Size = New System.Drawing.Size(40, 20)
        Me.FontLabel.TabIndex = 18
        Me.FontLabel.Text = "Font:"
        '
        'TextAlignLabel
        '
        Appearance16.TextVAlignAsString = "Middle"
        Me.TextAlignLabel.Appearance = Appearance16
        Me.TextAlignLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.TextAlignLabel.Location = New System.Drawing.Point(8, 58)
        Me.TextAlignLabel.Name = "TextAlignLabel"
        Me.TextAlignLabel.Size = New System.Drawing.Size(88, 20)
        Me.TextAlignLabel.TabIndex = 20
        Me.TextAlignLabel.Text = "Text Alignment:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(56, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(232, 21)
        Me.txtName.TabIndex = 0
        '
        'txtFont
        '
        EditorButton1.Key = "SelectFont"
        EditorButton1.Text = "..."
        Me.txtFont.ButtonsRight.Add(EditorButton1)
        Me.txtFont.Location = New System.Drawing.Point(56, 33)
        Me.txtFont.Name = "txtFont"
        Me.txtFont.ReadOnly = True
        Me.txtFont.Size = New System.Drawing.Size(232, 21)
        Me.txtFont.TabIndex = 1
        '
        'LabelTemplateGroupBox
        '
        Me.LabelTemplateGroupBox.Controls.Add(Me.TableLayoutPanel1)
        Me.LabelTemplateGroupBox.Location = New System.Drawing.Point(7, 111)
        Me.LabelTemplateGroupBox.Name = "LabelTemplateGroupBox"
        Me.LabelTemplateGroupBox.Size = New System.Drawing.Size(280, 80)
        Me.LabelTemplateGroupBox.TabIndex = 4
        Me.LabelTemplateGroupBox.Text = "TEMPLATE OPTIONS"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.19708!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.80292!))
        Me.TableLayoutPanel1.Controls.Add(Me.TemplateDropdown, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.StaticTemplateOptionSet, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtStaticText, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(274, 61)
        Me.TableLayoutPanel1.TabIndex = 33
        '
        'TemplateDropdown
        '
        Me.TemplateDropdown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TemplateDropdown.Location = New System.Drawing.Point(83, 33)
        Me.TemplateDropdown.Name = "TemplateDropdown"
        Me.TemplateDropdown.Size = New System.Drawing.Size(144, 25)
        Me.TemplateDropdown.TabIndex = 30
        Me.TemplateDropdown.Text = "<unspecified>"
        '
        'StaticTemplateOptionSet
        '
        Me.StaticTemplateOptionSet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaticTemplateOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "Static"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "Template"
        Me.StaticTemplateOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.StaticTemplateOptionSet.ItemSpacingVertical = 8
        Me.StaticTemplateOptionSet.Location = New System.Drawing.Point(3, 3)
        Me.StaticTemplateOptionSet.Name = "StaticTemplateOptionSet"
        Me.TableLayoutPanel1.SetRowSpan(Me.StaticTemplateOptionSet, 2)
        Me.StaticTemplateOptionSet.Size = New System.Drawing.Size(74, 55)
        Me.StaticTemplateOptionSet.TabIndex = 0
        Me.StaticTemplateOptionSet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtStaticText
        '
        Me.txtStaticText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStaticText.Location = New System.Drawing.Point(83, 4)
        Me.txtStaticText.Name = "txtStaticText"
        Me.txtStaticText.Size = New System.Drawing.Size(188, 21)
        Me.txtStaticText.TabIndex = 27
        '
        'LabelPreviewGroupBox
        '
        Me.LabelPreviewGroupBox.Location = New System.Drawing.Point(7, 275)
        Me.LabelPreviewGroupBox.Name = "LabelPreviewGroupBox"
        Me.LabelPreviewGroupBox.Size = New System.Drawing.Size(280, 96)
        Me.LabelPreviewGroupBox.TabIndex = 28
        Me.LabelPreviewGroupBox.Text = "PREVIEW"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(132, 378)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 6
        Me.OkButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(212, 378)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "&CANCEL"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.DesignerLocationProperties1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(6, 193)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(219, 76)
        Me.UltraGroupBox1.TabIndex = 5
        Me.UltraGroupBox1.Text = "LOCATION"
        '
        'cboTextAlign
        '
        Me.cboTextAlign.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboTextAlign.Location = New System.Drawing.Point(94, 58)
        Me.cboTextAlign.Name = "cboTextAlign"
        Me.cboTextAlign.Size = New System.Drawing.Size(194, 21)
        Me.cboTextAlign.TabIndex = 29
        '
        'LabelProperties_Fill_Panel
        '
        '
        'LabelProperties_Fill_Panel.ClientArea
        '
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.cboRotation)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.cboTextAlign)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.UltraGroupBox1)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.CancelButton)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.OkButton)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.LabelPreviewGroupBox)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.LabelTemplateGroupBox)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.txtFont)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.txtName)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.TextAlignLabel)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.FontLabel)
        Me.LabelProperties_Fill_Panel.ClientArea.Controls.Add(Me.NameLabel)
        Me.LabelProperties_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelProperties_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelProperties_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.LabelProperties_Fill_Panel.Name = "LabelProperties_Fill_Panel"
        Me.LabelProperties_Fill_Panel.Size = New System.Drawing.Size(294, 406)
        Me.LabelProperties_Fill_Panel.TabIndex = 0
        '
        'UltraLabel1
        '
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance17
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 84)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(83, 20)
        Me.UltraLabel1.TabIndex = 31
        Me.UltraLabel1.Text = "Rotation:"
        '
        'cboRotation
        '
        Me.cboRotation.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboRotation.Location = New System.Drawing.Point(94, 85)
        Me.cboRotation.Name = "cboRotation"
        Me.cboRotation.Size = New System.Drawing.Size(113, 21)
        Me.cboRotation.TabIndex = 30
        '
        '_LabelProperties_Toolbars_Dock_Area_Left
        '
        Me._LabelProperties_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LabelProperties_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._LabelProperties_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._LabelProperties_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelProperties_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._LabelProperties_Toolbars_Dock_Area_Left.Name = "_LabelProperties_Toolbars_Dock_Area_Left"
        Me._LabelProperties_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 406)
        Me._LabelProperties_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_LabelProperties_Toolbars_Dock_Area_Right
        '
        Me._LabelProperties_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LabelProperties_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._LabelProperties_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._LabelProperties_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelProperties_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(294, 0)
        Me._LabelProperties_Toolbars_Dock_Area_Right.Name = "_LabelProperties_Toolbars_Dock_Area_Right"
        Me._LabelProperties_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 406)
        Me._LabelProperties_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_LabelProperties_Toolbars_Dock_Area_Top
        '
        Me._LabelProperties_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LabelProperties_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._LabelProperties_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._LabelProperties_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelProperties_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._LabelProperties_Toolbars_Dock_Area_Top.Name = "_LabelProperties_Toolbars_Dock_Area_Top"
        Me._LabelProperties_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(294, 0)
        Me._LabelProperties_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_LabelProperties_Toolbars_Dock_Area_Bottom
        '
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 406)
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.Name = "_LabelProperties_Toolbars_Dock_Area_Bottom"
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(294, 0)
        Me._LabelProperties_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'DesignerLocationProperties1
        '
        Me.DesignerLocationProperties1.DesignerLocation = New System.Drawing.Point(0, 0)
        Me.DesignerLocationProperties1.DesignerSize = New System.Drawing.Size(0, 0)
        Me.DesignerLocationProperties1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerLocationProperties1.Location = New System.Drawing.Point(3, 16)
        Me.DesignerLocationProperties1.Name = "DesignerLocationProperties1"
        Me.DesignerLocationProperties1.Size = New System.Drawing.Size(213, 57)
        Me.DesignerLocationProperties1.TabIndex = 32
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        '
        'LabelProperties
        '
        Me.AcceptButton = Me.OkButton
        MyBase.CancelButton = Me.CancelButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(294, 406)
        Me.Controls.Add(Me.LabelProperties_Fill_Panel)
        Me.Controls.Add(Me._LabelProperties_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._LabelProperties_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._LabelProperties_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._LabelProperties_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LabelProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Label Properties"
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelTemplateGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LabelTemplateGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.StaticTemplateOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStaticText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelPreviewGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.cboTextAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LabelProperties_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.LabelProperties_Fill_Panel.ClientArea.PerformLayout()
        Me.LabelProperties_Fill_Panel.ResumeLayout(False)
        CType(Me.cboRotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cboTextAlign As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TemplateDropdown As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents LabelProperties_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _LabelProperties_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LabelProperties_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LabelProperties_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LabelProperties_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cboRotation As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
