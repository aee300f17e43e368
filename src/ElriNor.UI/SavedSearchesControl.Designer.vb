<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SavedSearchesControl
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.savedSearchesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.searchHistoryGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnClearHistory = New Infragistics.Win.Misc.UltraButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.savedSearchesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.searchHistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'savedSearchesGrid
        '
        Me.savedSearchesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.savedSearchesGrid.Location = New System.Drawing.Point(23, 33)
        Me.savedSearchesGrid.Name = "savedSearchesGrid"
        Me.savedSearchesGrid.Size = New System.Drawing.Size(337, 459)
        Me.savedSearchesGrid.TabIndex = 0
        Me.savedSearchesGrid.Text = "SAVED SEARCHES"
        '
        'searchHistoryGrid
        '
        Me.searchHistoryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchHistoryGrid.Location = New System.Drawing.Point(406, 33)
        Me.searchHistoryGrid.Name = "searchHistoryGrid"
        Me.searchHistoryGrid.Size = New System.Drawing.Size(337, 459)
        Me.searchHistoryGrid.TabIndex = 1
        Me.searchHistoryGrid.Text = "RECENT SEARCHES"
        '
        'btnClearHistory
        '
        Me.btnClearHistory.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClearHistory.Location = New System.Drawing.Point(668, 498)
        Me.btnClearHistory.Name = "btnClearHistory"
        Me.btnClearHistory.Size = New System.Drawing.Size(75, 23)
        Me.btnClearHistory.TabIndex = 2
        Me.btnClearHistory.Text = "Clear"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.searchHistoryGrid, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.savedSearchesGrid, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UltraFormattedLinkLabel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClearHistory, 3, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(767, 525)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'UltraFormattedLinkLabel1
        '
        Me.UltraFormattedLinkLabel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.FontData.BoldAsString = "False"
        Appearance1.FontData.ItalicAsString = "False"
        Appearance1.FontData.Name = "Microsoft Sans Serif"
        Appearance1.FontData.SizeInPoints = 8.25!
        Appearance1.FontData.StrikeoutAsString = "False"
        Appearance1.FontData.UnderlineAsString = "False"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraFormattedLinkLabel1.Appearance = Appearance1
        Me.TableLayoutPanel1.SetColumnSpan(Me.UltraFormattedLinkLabel1, 3)
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(23, 3)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(720, 24)
        Me.UltraFormattedLinkLabel1.TabIndex = 3
        Me.UltraFormattedLinkLabel1.TabStop = True
        Me.UltraFormattedLinkLabel1.Value = "This screen allows you to manage both your saved searches and search history."
        '
        '_SavedSearchesControl_Toolbars_Dock_Area_Left
        '
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.Name = "_SavedSearchesControl_Toolbars_Dock_Area_Left"
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 525)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        '
        '_SavedSearchesControl_Toolbars_Dock_Area_Right
        '
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(767, 0)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.Name = "_SavedSearchesControl_Toolbars_Dock_Area_Right"
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 525)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SavedSearchesControl_Toolbars_Dock_Area_Top
        '
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.Name = "_SavedSearchesControl_Toolbars_Dock_Area_Top"
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(767, 0)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_SavedSearchesControl_Toolbars_Dock_Area_Bottom
        '
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 525)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.Name = "_SavedSearchesControl_Toolbars_Dock_Area_Bottom"
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(767, 0)
        Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'SavedSearchesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me._SavedSearchesControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._SavedSearchesControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._SavedSearchesControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._SavedSearchesControl_Toolbars_Dock_Area_Top)
        Me.Name = "SavedSearchesControl"
        Me.Size = New System.Drawing.Size(767, 525)
        CType(Me.savedSearchesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.searchHistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents savedSearchesGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents searchHistoryGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnClearHistory As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _SavedSearchesControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SavedSearchesControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SavedSearchesControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _SavedSearchesControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
