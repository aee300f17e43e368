<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class IntraDesigner
    Inherits System.Windows.Forms.Form

    ' The System.Windows.Form Dispose Method
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        KeyPreview = False

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents workPanel As System.Windows.Forms.Panel
    Friend WithEvents separatorMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents IntraDesigner_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents IntraDesignToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _IntraDesigner_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _IntraDesigner_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _IntraDesigner_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _IntraDesigner_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents GalnoRelStatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents LabelPrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents LabelPrintDocument As System.Drawing.Printing.PrintDocument
    Public WithEvents LabelPrintForm As TMGDevelopment.Windows.Forms.PrintForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim _label_PrintCaptions As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim _tab_Home As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IntraDesigner))
        Me.workPanel = New System.Windows.Forms.Panel()
        Me.IntraDesigner_Fill_Panel = New System.Windows.Forms.Panel()
        Me.GalnoRelStatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._IntraDesigner_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.IntraDesignToolBarManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._IntraDesigner_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._IntraDesigner_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.LabelPrintForm = New TMGDevelopment.Windows.Forms.PrintForm(Me.components)
        Me.LabelPrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.LabelPrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.IntraDesigner_Fill_Panel.SuspendLayout()
        CType(Me.GalnoRelStatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntraDesignToolBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'workPanel
        '
        Me.workPanel.BackColor = System.Drawing.Color.White
        Me.workPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.workPanel.Location = New System.Drawing.Point(16, 16)
        Me.workPanel.Name = "workPanel"
        Me.workPanel.Size = New System.Drawing.Size(400, 300)
        Me.workPanel.TabIndex = 2
        '
        'IntraDesigner_Fill_Panel
        '
        Me.IntraDesigner_Fill_Panel.AutoScroll = True
        Me.IntraDesigner_Fill_Panel.Controls.Add(Me.workPanel)
        Me.IntraDesigner_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.IntraDesigner_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IntraDesigner_Fill_Panel.Location = New System.Drawing.Point(8, 153)
        Me.IntraDesigner_Fill_Panel.Name = "IntraDesigner_Fill_Panel"
        Me.IntraDesigner_Fill_Panel.Size = New System.Drawing.Size(628, 338)
        Me.IntraDesigner_Fill_Panel.TabIndex = 2
        '
        'GalnoRelStatusBar
        '
        Me.GalnoRelStatusBar.Location = New System.Drawing.Point(8, 491)
        Me.GalnoRelStatusBar.Name = "GalnoRelStatusBar"
        _label_PrintCaptions.SizingMode = CType(1, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        _label_PrintCaptions.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ControlContainer
        _label_PrintCaptions.ToolTipText = "Shows the current coordinates of the mouse"
        _label_PrintCaptions.Width = 250
        Me.GalnoRelStatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {_label_PrintCaptions})
        Me.GalnoRelStatusBar.Size = New System.Drawing.Size(628, 23)
        Me.GalnoRelStatusBar.TabIndex = 3
        '
        '_IntraDesigner_Toolbars_Dock_Area_Left
        '
        Me._IntraDesigner_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._IntraDesigner_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._IntraDesigner_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._IntraDesigner_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._IntraDesigner_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._IntraDesigner_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 153)
        Me._IntraDesigner_Toolbars_Dock_Area_Left.Name = "_IntraDesigner_Toolbars_Dock_Area_Left"
        Me._IntraDesigner_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 361)
        Me._IntraDesigner_Toolbars_Dock_Area_Left.ToolbarsManager = Me.IntraDesignToolBarManager
        '
        'IntraDesignToolBarManager
        '
        Me.IntraDesignToolBarManager.DesignerFlags = 1
        Me.IntraDesignToolBarManager.DockWithinContainer = Me
        Me.IntraDesignToolBarManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        _tab_Home.Caption = "Home"
        Me.IntraDesignToolBarManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {_tab_Home})
        Me.IntraDesignToolBarManager.Ribbon.Visible = True
        Me.IntraDesignToolBarManager.ShowFullMenusDelay = 500
        Me.IntraDesignToolBarManager.ShowQuickCustomizeButton = False
        Me.IntraDesignToolBarManager.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2010
        '
        '_IntraDesigner_Toolbars_Dock_Area_Right
        '
        Me._IntraDesigner_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._IntraDesigner_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._IntraDesigner_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._IntraDesigner_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._IntraDesigner_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(636, 153)
        Me._IntraDesigner_Toolbars_Dock_Area_Right.Name = "_IntraDesigner_Toolbars_Dock_Area_Right"
        Me._IntraDesigner_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 361)
        Me._IntraDesigner_Toolbars_Dock_Area_Right.ToolbarsManager = Me.IntraDesignToolBarManager
        '
        '_IntraDesigner_Toolbars_Dock_Area_Top
        '
        Me._IntraDesigner_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._IntraDesigner_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._IntraDesigner_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._IntraDesigner_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._IntraDesigner_Toolbars_Dock_Area_Top.Name = "_IntraDesigner_Toolbars_Dock_Area_Top"
        Me._IntraDesigner_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(644, 153)
        Me._IntraDesigner_Toolbars_Dock_Area_Top.ToolbarsManager = Me.IntraDesignToolBarManager
        '
        '_IntraDesigner_Toolbars_Dock_Area_Bottom
        '
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 514)
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.Name = "_IntraDesigner_Toolbars_Dock_Area_Bottom"
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(644, 8)
        Me._IntraDesigner_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.IntraDesignToolBarManager
        '
        'LabelPrintForm
        '
        Me.LabelPrintForm.BodyContainer = Me.workPanel
        Me.LabelPrintForm.ShowErrorsOnPrintout = False
        Me.LabelPrintForm.ShowUnsupportedControlsOnPrintout = False
        '
        'LabelPrintPreviewDialog
        '
        Me.LabelPrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.LabelPrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.LabelPrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.LabelPrintPreviewDialog.Enabled = True
        Me.LabelPrintPreviewDialog.Icon = CType(resources.GetObject("LabelPrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.LabelPrintPreviewDialog.Name = "LabelPrintPreviewDialog"
        Me.LabelPrintPreviewDialog.Visible = False
        '
        'IntraDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(644, 522)
        Me.Controls.Add(Me.IntraDesigner_Fill_Panel)
        Me.Controls.Add(Me.GalnoRelStatusBar)
        Me.Controls.Add(Me._IntraDesigner_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._IntraDesigner_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._IntraDesigner_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._IntraDesigner_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "IntraDesigner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.IntraDesigner_Fill_Panel.ResumeLayout(False)
        CType(Me.GalnoRelStatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntraDesignToolBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
