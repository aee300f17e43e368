<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScanHistoryControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents HistoryAssetGrid As Infragistics.Win.UltraWinGrid.UltraGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.HistoryAssetGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.HistoryAssetGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HistoryAssetGrid
        '
        Me.HistoryAssetGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryAssetGrid.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.HistoryAssetGrid.Location = New System.Drawing.Point(0, 0)
        Me.HistoryAssetGrid.Name = "HistoryAssetGrid"
        Me.HistoryAssetGrid.Size = New System.Drawing.Size(496, 176)
        Me.HistoryAssetGrid.TabIndex = 1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_ScanHistoryControl_Toolbars_Dock_Area_Left
        '
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.Name = "_ScanHistoryControl_Toolbars_Dock_Area_Left"
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 176)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ScanHistoryControl_Toolbars_Dock_Area_Right
        '
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(496, 0)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.Name = "_ScanHistoryControl_Toolbars_Dock_Area_Right"
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 176)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ScanHistoryControl_Toolbars_Dock_Area_Top
        '
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.Name = "_ScanHistoryControl_Toolbars_Dock_Area_Top"
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(496, 0)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ScanHistoryControl_Toolbars_Dock_Area_Bottom
        '
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 176)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.Name = "_ScanHistoryControl_Toolbars_Dock_Area_Bottom"
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(496, 0)
        Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ScanHistoryControl
        '
        Me.Controls.Add(Me.HistoryAssetGrid)
        Me.Controls.Add(Me._ScanHistoryControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ScanHistoryControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ScanHistoryControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ScanHistoryControl_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "ScanHistoryControl"
        Me.Size = New System.Drawing.Size(496, 176)
        CType(Me.HistoryAssetGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ScanHistoryControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ScanHistoryControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ScanHistoryControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ScanHistoryControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

End Class
