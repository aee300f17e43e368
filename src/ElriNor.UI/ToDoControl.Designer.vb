<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToDoControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            CleanupResources()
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.IDLookupTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LookupIDLable = New Infragistics.Win.Misc.UltraLabel()
        Me.ToDoGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.UltraGridPrintDocument1 = New Infragistics.Win.UltraWinGrid.UltraGridPrintDocument(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ToDoControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ToDoControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ToDoControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ToDoControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.InvalidIdTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.IDLookupTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToDoGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.IDLookupTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LookupIDLable, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToDoGrid, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(285, 381)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'IDLookupTextBox
        '
        Me.IDLookupTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IDLookupTextBox.Location = New System.Drawing.Point(75, 4)
        Me.IDLookupTextBox.Name = "IDLookupTextBox"
        Me.IDLookupTextBox.StyleSetName = "ScanAssetIdStyle"
        Me.IDLookupTextBox.NullText = "Click Here To Swipe ID"
        Me.IDLookupTextBox.ShowOverflowIndicator = True
        Me.IDLookupTextBox.Size = New System.Drawing.Size(207, 19)
        Me.IDLookupTextBox.TabIndex = 6
        Me.IDLookupTextBox.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LookupIDLable
        '
        Me.LookupIDLable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextVAlignAsString = "Middle"
        Me.LookupIDLable.Appearance = Appearance3
        Me.LookupIDLable.BackColorInternal = System.Drawing.Color.Transparent
        Me.LookupIDLable.Location = New System.Drawing.Point(3, 3)
        Me.LookupIDLable.Name = "LookupIDLable"
        Me.LookupIDLable.Size = New System.Drawing.Size(66, 24)
        Me.LookupIDLable.TabIndex = 7
        Me.LookupIDLable.Text = "ID #:"
        '
        'ToDoGrid
        '
        Me.ToDoGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.ToDoGrid, 2)
        Me.ToDoGrid.Location = New System.Drawing.Point(3, 33)
        Me.ToDoGrid.Name = "ToDoGrid"
        Me.ToDoGrid.Size = New System.Drawing.Size(279, 345)
        Me.ToDoGrid.TabIndex = 8
        '
        'UltraStatusBar1
        '
        Me.UltraStatusBar1.Location = New System.Drawing.Point(0, 381)
        Me.UltraStatusBar1.Name = "UltraStatusBar1"
        UltraStatusPanel1.Key = "Status"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        UltraStatusPanel2.Appearance = Appearance2
        UltraStatusPanel2.Key = "Print"
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        UltraStatusPanel2.ToolTipText = "Click To Print the To-Do List"
        UltraStatusPanel2.Width = 24
        Me.UltraStatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.UltraStatusBar1.Size = New System.Drawing.Size(285, 23)
        Me.UltraStatusBar1.TabIndex = 1
        Me.UltraStatusBar1.Text = "UltraStatusBar1"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_ToDoControl_Toolbars_Dock_Area_Left
        '
        Me._ToDoControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ToDoControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ToDoControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ToDoControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ToDoControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ToDoControl_Toolbars_Dock_Area_Left.Name = "_ToDoControl_Toolbars_Dock_Area_Left"
        Me._ToDoControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 381)
        Me._ToDoControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ToDoControl_Toolbars_Dock_Area_Right
        '
        Me._ToDoControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ToDoControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ToDoControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ToDoControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ToDoControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(285, 0)
        Me._ToDoControl_Toolbars_Dock_Area_Right.Name = "_ToDoControl_Toolbars_Dock_Area_Right"
        Me._ToDoControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 381)
        Me._ToDoControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ToDoControl_Toolbars_Dock_Area_Top
        '
        Me._ToDoControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ToDoControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ToDoControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ToDoControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ToDoControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ToDoControl_Toolbars_Dock_Area_Top.Name = "_ToDoControl_Toolbars_Dock_Area_Top"
        Me._ToDoControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(285, 0)
        Me._ToDoControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ToDoControl_Toolbars_Dock_Area_Bottom
        '
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 381)
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.Name = "_ToDoControl_Toolbars_Dock_Area_Bottom"
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(285, 0)
        Me._ToDoControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'InvalidIdTimer
        '
        Me.InvalidIdTimer.Interval = 1500
        '
        'ToDoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me._ToDoControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ToDoControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ToDoControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.UltraStatusBar1)
        Me.Controls.Add(Me._ToDoControl_Toolbars_Dock_Area_Top)
        Me.Name = "ToDoControl"
        Me.Size = New System.Drawing.Size(285, 404)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.IDLookupTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToDoGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IDLookupTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LookupIDLable As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToDoGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents UltraGridPrintDocument1 As Infragistics.Win.UltraWinGrid.UltraGridPrintDocument
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ToDoControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ToDoControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ToDoControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ToDoControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents InvalidIdTimer As System.Windows.Forms.Timer

End Class
