Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports Infragistics.Win.UltraWinToolbars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SnapshotControl2
    Inherits SnapshotControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.pbPreview = New TalriTia.Camera.Win.Controls.WebcamControl()
        Me.btnApplyTo = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.SnapshotControl2_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me._SnapshotControl2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SnapshotControl2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SnapshotControl2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.SnapshotControl2_Fill_Panel.ClientArea.SuspendLayout()
        Me.SnapshotControl2_Fill_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlStatus
        '
        Me.pnlStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStatus.Location = New System.Drawing.Point(35, 3)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(10, 132)
        Me.pnlStatus.TabIndex = 1
        '
        'pbPreview
        '
        Me.pbPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPreview.Location = New System.Drawing.Point(45, 3)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(175, 132)
        Me.pbPreview.TabIndex = 0
        Me.pbPreview.TabStop = False
        '
        'btnApplyTo
        '
        Me.btnApplyTo.Location = New System.Drawing.Point(73, 141)
        Me.btnApplyTo.Name = "btnApplyTo"
        Me.btnApplyTo.Size = New System.Drawing.Size(109, 29)
        Me.btnApplyTo.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.btnApplyTo.TabIndex = 3
        Me.btnApplyTo.Text = "Apply To"
        '
        'SnapshotControl2_Fill_Panel
        '
        Me.SnapshotControl2_Fill_Panel.AllowDrop = True
        '
        'SnapshotControl2_Fill_Panel.ClientArea
        '
        Me.SnapshotControl2_Fill_Panel.ClientArea.Controls.Add(Me.btnApplyTo)
        Me.SnapshotControl2_Fill_Panel.ClientArea.Controls.Add(Me.pnlStatus)
        Me.SnapshotControl2_Fill_Panel.ClientArea.Controls.Add(Me.pbPreview)
        Me.SnapshotControl2_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SnapshotControl2_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SnapshotControl2_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.SnapshotControl2_Fill_Panel.Name = "SnapshotControl2_Fill_Panel"
        Me.SnapshotControl2_Fill_Panel.Size = New System.Drawing.Size(260, 178)
        Me.SnapshotControl2_Fill_Panel.TabIndex = 0
        '
        '_SnapshotControl2_Toolbars_Dock_Area_Left
        '
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.Name = "_SnapshotControl2_Toolbars_Dock_Area_Left"
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 178)
        Me._SnapshotControl2_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SnapshotControl2_Toolbars_Dock_Area_Right
        '
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(260, 0)
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.Name = "_SnapshotControl2_Toolbars_Dock_Area_Right"
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 178)
        Me._SnapshotControl2_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SnapshotControl2_Toolbars_Dock_Area_Top
        '
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.Name = "_SnapshotControl2_Toolbars_Dock_Area_Top"
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(260, 0)
        Me._SnapshotControl2_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SnapshotControl2_Toolbars_Dock_Area_Bottom
        '
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 178)
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.Name = "_SnapshotControl2_Toolbars_Dock_Area_Bottom"
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(260, 0)
        Me._SnapshotControl2_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        'SnapshotControl2
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SnapshotControl2_Fill_Panel)
        Me.Controls.Add(Me._SnapshotControl2_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._SnapshotControl2_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._SnapshotControl2_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._SnapshotControl2_Toolbars_Dock_Area_Top)
        Me.Name = "SnapshotControl2"
        Me.Size = New System.Drawing.Size(260, 178)
        Me.SnapshotControl2_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.SnapshotControl2_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pbPreview As TalriTia.Camera.Win.Controls.WebcamControl
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents btnApplyTo As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents SnapshotControl2_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _SnapshotControl2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SnapshotControl2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SnapshotControl2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SnapshotControl2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
