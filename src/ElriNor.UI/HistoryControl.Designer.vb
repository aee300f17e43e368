<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistoryControl
    Inherits Core.PickPanel

    'HistoryControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        CleanupResources()
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LockedIcon As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents AutoAddIcon As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents HistoryNameLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents HistoryCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents HistoryControlContextMenu As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents HistoryControl_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _HistoryControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _HistoryControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _HistoryControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _HistoryControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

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
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ContextMenu")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locked", "")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutoAdd", "")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locked", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutoAdd", "")
        Me.HistoryNameLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.LockedIcon = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.AutoAddIcon = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.HistoryCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.HistoryControl_Fill_Panel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me._HistoryControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.HistoryControlContextMenu = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._HistoryControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._HistoryControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._HistoryControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.HistoryCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HistoryControl_Fill_Panel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.HistoryControlContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HistoryNameLabel
        '
        Me.HistoryNameLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Bottom"
        Me.HistoryNameLabel.Appearance = Appearance14
        Me.HistoryNameLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.HistoryNameLabel.Location = New System.Drawing.Point(3, 3)
        Me.HistoryNameLabel.Name = "HistoryNameLabel"
        Me.HistoryNameLabel.Size = New System.Drawing.Size(182, 21)
        Me.HistoryNameLabel.TabIndex = 0
        Me.HistoryNameLabel.Text = "<Name>"
        '
        'LockedIcon
        '
        Me.LockedIcon.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance15.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.LockedIcon.Appearance = Appearance15
        Me.LockedIcon.BorderShadowColor = System.Drawing.Color.Empty
        Me.LockedIcon.Location = New System.Drawing.Point(191, 3)
        Me.LockedIcon.Name = "LockedIcon"
        Me.LockedIcon.Size = New System.Drawing.Size(16, 21)
        Me.LockedIcon.TabIndex = 1
        '
        'AutoAddIcon
        '
        Me.AutoAddIcon.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance16.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.AutoAddIcon.Appearance = Appearance16
        Me.AutoAddIcon.BorderShadowColor = System.Drawing.Color.Empty
        Me.AutoAddIcon.Location = New System.Drawing.Point(213, 3)
        Me.AutoAddIcon.Name = "AutoAddIcon"
        Me.AutoAddIcon.Size = New System.Drawing.Size(16, 21)
        Me.AutoAddIcon.TabIndex = 2
        '
        'HistoryCombo
        '
        Me.HistoryCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.HistoryCombo, 3)
        Me.HistoryCombo.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.HistoryCombo.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.HistoryCombo.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Me.HistoryCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.HistoryCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Me.HistoryCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.HistoryCombo.DisplayLayout.Override.ColumnAutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        Me.HistoryCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.HistoryCombo.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.HistoryCombo.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.HistoryCombo.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.HistoryCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.HistoryCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.HistoryCombo.DisplayLayout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        Me.HistoryCombo.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.HistoryCombo.Location = New System.Drawing.Point(3, 30)
        Me.HistoryCombo.Name = "HistoryCombo"
        Me.HistoryCombo.Size = New System.Drawing.Size(226, 22)
        Me.HistoryCombo.TabIndex = 3
        Me.HistoryCombo.Text = "<HistoryValue>"
        '
        'HistoryControl_Fill_Panel
        '
        Me.HistoryControl_Fill_Panel.Controls.Add(Me.TableLayoutPanel1)
        Me.HistoryControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HistoryControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryControl_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.HistoryControl_Fill_Panel.Name = "HistoryControl_Fill_Panel"
        Me.HistoryControl_Fill_Panel.Size = New System.Drawing.Size(232, 54)
        Me.HistoryControl_Fill_Panel.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.HistoryNameLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AutoAddIcon, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.HistoryCombo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LockedIcon, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(232, 54)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        '_HistoryControl_Toolbars_Dock_Area_Left
        '
        Me._HistoryControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._HistoryControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._HistoryControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._HistoryControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._HistoryControl_Toolbars_Dock_Area_Left.Name = "_HistoryControl_Toolbars_Dock_Area_Left"
        Me._HistoryControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 54)
        Me._HistoryControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.HistoryControlContextMenu
        '
        'HistoryControlContextMenu
        '
        Me.HistoryControlContextMenu.DesignerFlags = 1
        Me.HistoryControlContextMenu.DockWithinContainer = Me
        Me.HistoryControlContextMenu.ShowFullMenusDelay = 500
        PopupMenuTool3.SharedPropsInternal.Caption = "ContextMenu"
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool4.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool3, StateButtonTool4})
        StateButtonTool1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool1.SharedPropsInternal.Caption = "Locked"
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool2.SharedPropsInternal.Caption = "AutoAdd"
        Me.HistoryControlContextMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3, StateButtonTool1, StateButtonTool2})
        '
        '_HistoryControl_Toolbars_Dock_Area_Right
        '
        Me._HistoryControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._HistoryControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._HistoryControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._HistoryControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(232, 0)
        Me._HistoryControl_Toolbars_Dock_Area_Right.Name = "_HistoryControl_Toolbars_Dock_Area_Right"
        Me._HistoryControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 54)
        Me._HistoryControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.HistoryControlContextMenu
        '
        '_HistoryControl_Toolbars_Dock_Area_Top
        '
        Me._HistoryControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._HistoryControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._HistoryControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._HistoryControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._HistoryControl_Toolbars_Dock_Area_Top.Name = "_HistoryControl_Toolbars_Dock_Area_Top"
        Me._HistoryControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(232, 0)
        Me._HistoryControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.HistoryControlContextMenu
        '
        '_HistoryControl_Toolbars_Dock_Area_Bottom
        '
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 54)
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.Name = "_HistoryControl_Toolbars_Dock_Area_Bottom"
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(232, 0)
        Me._HistoryControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.HistoryControlContextMenu
        '
        'HistoryControl
        '
        Me.HistoryControlContextMenu.SetContextMenuUltra(Me, "ContextMenu")
        Me.Controls.Add(Me.HistoryControl_Fill_Panel)
        Me.Controls.Add(Me._HistoryControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._HistoryControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._HistoryControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._HistoryControl_Toolbars_Dock_Area_Top)
        Me.Name = "HistoryControl"
        Me.Size = New System.Drawing.Size(232, 54)
        CType(Me.HistoryCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HistoryControl_Fill_Panel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.HistoryControlContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
