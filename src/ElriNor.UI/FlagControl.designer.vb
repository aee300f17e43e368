Imports Intra.Resources.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FlagControl
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents FlagGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents FlagToolTip As ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents AddFlagButton As Infragistics.Win.Misc.UltraDropDownButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FlagGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.FlagToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.AddFlagButton = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.FlagsToolbarManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.FlagControl_Fill_Panel = New System.Windows.Forms.Panel()
        Me.lblNoAlerts = New Infragistics.Win.Misc.UltraLabel()
        Me._FlagControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FlagControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FlagControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FlagControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.FlagGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsToolbarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlagControl_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlagGrid
        '
        Me.FlagGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlagGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlagGrid.Location = New System.Drawing.Point(0, 0)
        Me.FlagGrid.Name = "FlagGrid"
        Me.FlagGrid.Size = New System.Drawing.Size(396, 128)
        Me.FlagGrid.TabIndex = 1
        Me.FlagToolTip.SetToolTip(Me.FlagGrid, "There is a Alert on this item/person/place.")
        '
        'AddFlagButton
        '
        Me.AddFlagButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddFlagButton.Location = New System.Drawing.Point(280, 128)
        Me.AddFlagButton.Name = "AddFlagButton"
        Me.AddFlagButton.PopupItemKey = "Add"
        Me.AddFlagButton.PopupItemProvider = Me.FlagsToolbarManager
        Me.AddFlagButton.Size = New System.Drawing.Size(116, 24)
        Me.AddFlagButton.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.AddFlagButton.TabIndex = 8
        Me.AddFlagButton.Text = "ADD ALERT..."
        '
        'FlagsToolbarManager
        '
        Me.FlagsToolbarManager.DesignerFlags = 1
        Me.FlagsToolbarManager.DockWithinContainer = Me
        '
        'FlagControl_Fill_Panel
        '
        Me.FlagControl_Fill_Panel.Controls.Add(Me.lblNoAlerts)
        Me.FlagControl_Fill_Panel.Controls.Add(Me.FlagGrid)
        Me.FlagControl_Fill_Panel.Controls.Add(Me.AddFlagButton)
        Me.FlagControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlagControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlagControl_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.FlagControl_Fill_Panel.Name = "FlagControl_Fill_Panel"
        Me.FlagControl_Fill_Panel.Size = New System.Drawing.Size(396, 152)
        Me.FlagControl_Fill_Panel.TabIndex = 0
        '
        'lblNoAlerts
        '
        Me.lblNoAlerts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.FontData.SizeInPoints = 25.0!
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblNoAlerts.Appearance = Appearance1
        Me.lblNoAlerts.Location = New System.Drawing.Point(0, 0)
        Me.lblNoAlerts.Name = "lblNoAlerts"
        Me.lblNoAlerts.Size = New System.Drawing.Size(396, 128)
        Me.lblNoAlerts.TabIndex = 9
        Me.lblNoAlerts.Text = "No Alerts"
        '
        '_FlagControl_Toolbars_Dock_Area_Left
        '
        Me._FlagControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FlagControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._FlagControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FlagControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FlagControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._FlagControl_Toolbars_Dock_Area_Left.Name = "_FlagControl_Toolbars_Dock_Area_Left"
        Me._FlagControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 152)
        Me._FlagControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.FlagsToolbarManager
        '
        '_FlagControl_Toolbars_Dock_Area_Right
        '
        Me._FlagControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FlagControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._FlagControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FlagControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FlagControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(396, 0)
        Me._FlagControl_Toolbars_Dock_Area_Right.Name = "_FlagControl_Toolbars_Dock_Area_Right"
        Me._FlagControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 152)
        Me._FlagControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.FlagsToolbarManager
        '
        '_FlagControl_Toolbars_Dock_Area_Top
        '
        Me._FlagControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FlagControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._FlagControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FlagControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FlagControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FlagControl_Toolbars_Dock_Area_Top.Name = "_FlagControl_Toolbars_Dock_Area_Top"
        Me._FlagControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(396, 0)
        Me._FlagControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.FlagsToolbarManager
        '
        '_FlagControl_Toolbars_Dock_Area_Bottom
        '
        Me._FlagControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FlagControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._FlagControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FlagControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FlagControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 152)
        Me._FlagControl_Toolbars_Dock_Area_Bottom.Name = "_FlagControl_Toolbars_Dock_Area_Bottom"
        Me._FlagControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(396, 0)
        Me._FlagControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.FlagsToolbarManager
        '
        'FlagControl
        '
        Me.Controls.Add(Me.FlagControl_Fill_Panel)
        Me.Controls.Add(Me._FlagControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FlagControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FlagControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._FlagControl_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "FlagControl"
        Me.Size = New System.Drawing.Size(396, 152)
        CType(Me.FlagGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsToolbarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlagControl_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlagControl_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _FlagControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FlagControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FlagControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FlagControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents FlagsToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents lblNoAlerts As Infragistics.Win.Misc.UltraLabel
End Class
