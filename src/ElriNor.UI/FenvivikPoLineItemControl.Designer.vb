<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FenvivikPoLineItemControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Call CleanupResources()
        Catch ex As Exception

        End Try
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
        Me.gridLineItems = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.gridLineItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridLineItems
        '
        Me.gridLineItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridLineItems.Location = New System.Drawing.Point(0, 25)
        Me.gridLineItems.Name = "gridLineItems"
        Me.gridLineItems.Size = New System.Drawing.Size(605, 277)
        Me.gridLineItems.TabIndex = 0
        Me.gridLineItems.Text = "UltraGrid1"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_FenvivikPoLineItemControl_Toolbars_Dock_Area_Left
        '
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 25)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.Name = "_FenvivikPoLineItemControl_Toolbars_Dock_Area_Left"
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 277)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_FenvivikPoLineItemControl_Toolbars_Dock_Area_Right
        '
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(605, 25)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.Name = "_FenvivikPoLineItemControl_Toolbars_Dock_Area_Right"
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 277)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_FenvivikPoLineItemControl_Toolbars_Dock_Area_Top
        '
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.Name = "_FenvivikPoLineItemControl_Toolbars_Dock_Area_Top"
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(605, 25)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom
        '
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 302)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.Name = "_FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom"
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(605, 0)
        Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'FenvivikPoLineItemControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gridLineItems)
        Me.Controls.Add(Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._FenvivikPoLineItemControl_Toolbars_Dock_Area_Top)
        Me.Name = "FenvivikPoLineItemControl"
        Me.Size = New System.Drawing.Size(605, 302)
        CType(Me.gridLineItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gridLineItems As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _FenvivikPoLineItemControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FenvivikPoLineItemControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FenvivikPoLineItemControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FenvivikPoLineItemControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
