<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipLocSelectionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		CleanupResources()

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
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.AllTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PersonTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PlaceTabPage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.RecipLocGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CustomTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.AllTabPage.SuspendLayout()
        CType(Me.RecipLocGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AllTabPage
        '
        Me.AllTabPage.Controls.Add(Me.RecipLocGrid)
        Me.AllTabPage.Location = New System.Drawing.Point(1, 1)
        Me.AllTabPage.Name = "AllTabPage"
        Me.AllTabPage.Size = New System.Drawing.Size(626, 276)
        '
        'PersonTabPage
        '
        Me.PersonTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.PersonTabPage.Name = "PersonTabPage"
        Me.PersonTabPage.Size = New System.Drawing.Size(626, 276)
        '
        'PlaceTabPage
        '
        Me.PlaceTabPage.Location = New System.Drawing.Point(-10000, -10000)
        Me.PlaceTabPage.Name = "PlaceTabPage"
        Me.PlaceTabPage.Size = New System.Drawing.Size(626, 276)
        '
        'RecipLocGrid
        '
        Me.RecipLocGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecipLocGrid.Location = New System.Drawing.Point(0, 0)
        Me.RecipLocGrid.Name = "RecipLocGrid"
        Me.RecipLocGrid.Size = New System.Drawing.Size(626, 276)
        Me.RecipLocGrid.TabIndex = 0
        '
        'CustomTabPageControl
        '
        Me.CustomTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.CustomTabPageControl.Name = "CustomTabPageControl"
        Me.CustomTabPageControl.Size = New System.Drawing.Size(626, 276)
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.AllTabPage)
        Me.UltraTabControl1.Controls.Add(Me.PersonTabPage)
        Me.UltraTabControl1.Controls.Add(Me.PlaceTabPage)
        Me.UltraTabControl1.Controls.Add(Me.CustomTabPageControl)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.RecipLocGrid})
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(630, 302)
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        Tab1.Key = "all"
        Tab1.TabPage = Me.AllTabPage
        Tab1.Text = "ALL"
        Tab2.Key = "people"
        Tab2.TabPage = Me.PersonTabPage
        Tab2.Text = "PEOPLE"
        Tab3.Key = "places"
        Tab3.TabPage = Me.PlaceTabPage
        Tab3.Text = "PLACES"
        Tab4.Key = "custom"
        Tab4.TabPage = Me.CustomTabPageControl
        Tab4.Text = "CUSTOM"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3, Tab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.RecipLocGrid)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(626, 276)
        '
        '_RecipLocSelectionControl_Toolbars_Dock_Area_Left
        '
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.Name = "_RecipLocSelectionControl_Toolbars_Dock_Area_Left"
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 302)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_RecipLocSelectionControl_Toolbars_Dock_Area_Right
        '
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(630, 0)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.Name = "_RecipLocSelectionControl_Toolbars_Dock_Area_Right"
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 302)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_RecipLocSelectionControl_Toolbars_Dock_Area_Top
        '
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.Name = "_RecipLocSelectionControl_Toolbars_Dock_Area_Top"
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(630, 0)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_RecipLocSelectionControl_Toolbars_Dock_Area_Bottom
        '
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 302)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.Name = "_RecipLocSelectionControl_Toolbars_Dock_Area_Bottom"
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(630, 0)
        Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'RecipLocSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me._RecipLocSelectionControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._RecipLocSelectionControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._RecipLocSelectionControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._RecipLocSelectionControl_Toolbars_Dock_Area_Top)
        Me.Name = "RecipLocSelectionControl"
        Me.Size = New System.Drawing.Size(630, 302)
        Me.AllTabPage.ResumeLayout(False)
        CType(Me.RecipLocGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

	Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
	Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents AllTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents PersonTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents PlaceTabPage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents RecipLocGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _RecipLocSelectionControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _RecipLocSelectionControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _RecipLocSelectionControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _RecipLocSelectionControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents CustomTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
