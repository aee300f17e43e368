<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetFilesControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                CleanupResources()
            End If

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
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Me.selectedTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.filesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.allTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AssetFilesControl_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._AssetFilesControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._AssetFilesControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AssetFilesControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.selectedTabPage.SuspendLayout()
        CType(Me.filesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AssetFilesControl_Fill_Panel.ClientArea.SuspendLayout()
        Me.AssetFilesControl_Fill_Panel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'selectedTabPage
        '
        Me.selectedTabPage.Controls.Add(Me.filesGrid)
        Me.selectedTabPage.Location = New System.Drawing.Point(1, 1)
        Me.selectedTabPage.Name = "selectedTabPage"
        Me.selectedTabPage.Size = New System.Drawing.Size(234, 198)
        '
        'filesGrid
        '
        Me.filesGrid.AllowDrop = True
        Me.filesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.filesGrid.Location = New System.Drawing.Point(0, 0)
        Me.filesGrid.Name = "filesGrid"
        Me.filesGrid.Size = New System.Drawing.Size(234, 198)
        Me.filesGrid.TabIndex = 0
        '
        'allTabPage
        '
        Me.allTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.allTabPage.Name = "allTabPage"
        Me.allTabPage.Size = New System.Drawing.Size(234, 198)
        '
        'AssetFilesControl_Fill_Panel
        '
        '
        'AssetFilesControl_Fill_Panel.ClientArea
        '
        Me.AssetFilesControl_Fill_Panel.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.AssetFilesControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AssetFilesControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AssetFilesControl_Fill_Panel.Location = New System.Drawing.Point(0, 17)
        Me.AssetFilesControl_Fill_Panel.Name = "AssetFilesControl_Fill_Panel"
        Me.AssetFilesControl_Fill_Panel.Size = New System.Drawing.Size(238, 224)
        Me.AssetFilesControl_Fill_Panel.TabIndex = 0
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.selectedTabPage)
        Me.UltraTabControl1.Controls.Add(Me.allTabPage)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.filesGrid})
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(238, 224)
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        UltraTab1.Key = "Selected"
        UltraTab1.TabPage = Me.selectedTabPage
        UltraTab1.Text = "Selected"
        UltraTab2.Key = "All"
        UltraTab2.TabPage = Me.allTabPage
        UltraTab2.Text = "All Files"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.filesGrid)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(234, 198)
        '
        '_AssetFilesControl_Toolbars_Dock_Area_Left
        '
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 17)
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.Name = "_AssetFilesControl_Toolbars_Dock_Area_Left"
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 224)
        Me._AssetFilesControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        '
        '_AssetFilesControl_Toolbars_Dock_Area_Right
        '
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(238, 17)
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.Name = "_AssetFilesControl_Toolbars_Dock_Area_Right"
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 224)
        Me._AssetFilesControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AssetFilesControl_Toolbars_Dock_Area_Top
        '
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.Name = "_AssetFilesControl_Toolbars_Dock_Area_Top"
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(238, 17)
        Me._AssetFilesControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_AssetFilesControl_Toolbars_Dock_Area_Bottom
        '
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 241)
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.Name = "_AssetFilesControl_Toolbars_Dock_Area_Bottom"
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(238, 0)
        Me._AssetFilesControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'AssetFilesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AssetFilesControl_Fill_Panel)
        Me.Controls.Add(Me._AssetFilesControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._AssetFilesControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._AssetFilesControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._AssetFilesControl_Toolbars_Dock_Area_Top)
        Me.Name = "AssetFilesControl"
        Me.Size = New System.Drawing.Size(238, 241)
        Me.selectedTabPage.ResumeLayout(False)
        CType(Me.filesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AssetFilesControl_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.AssetFilesControl_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents AssetFilesControl_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _AssetFilesControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetFilesControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetFilesControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _AssetFilesControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents filesGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents selectedTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents allTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
