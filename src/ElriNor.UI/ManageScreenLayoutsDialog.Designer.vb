<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageScreenLayoutsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("home")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Revert")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Revert")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.screenLayoutsToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ManageScreenLayoutsDialog_Fill_Panel = New Infragistics.Win.Misc.UltraPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.layoutsGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.gbPreviewImage = New Infragistics.Win.Misc.UltraGroupBox
        Me.pbLayoutPreview = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.layoutPropertiesLabel = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraControlContainerEditor1 = New Infragistics.Win.UltraWinEditors.UltraControlContainerEditor(Me.components)
        CType(Me.screenLayoutsToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ManageScreenLayoutsDialog_Fill_Panel.ClientArea.SuspendLayout()
        Me.ManageScreenLayoutsDialog_Fill_Panel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.layoutsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.gbPreviewImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPreviewImage.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.UltraControlContainerEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'screenLayoutsToolbarsManager
        '
        Me.screenLayoutsToolbarsManager.DesignerFlags = 1
        Me.screenLayoutsToolbarsManager.DockWithinContainer = Me
        Me.screenLayoutsToolbarsManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "HOME"
        Me.screenLayoutsToolbarsManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.screenLayoutsToolbarsManager.Ribbon.QuickAccessToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        Me.screenLayoutsToolbarsManager.Ribbon.Visible = True
        Me.screenLayoutsToolbarsManager.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        ButtonTool3.SharedPropsInternal.Caption = "Save"
        ButtonTool4.SharedPropsInternal.Caption = "Revert"
        Me.screenLayoutsToolbarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'ManageScreenLayoutsDialog_Fill_Panel
        '
        '
        'ManageScreenLayoutsDialog_Fill_Panel.ClientArea
        '
        Me.ManageScreenLayoutsDialog_Fill_Panel.ClientArea.Controls.Add(Me.TableLayoutPanel1)
        Me.ManageScreenLayoutsDialog_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ManageScreenLayoutsDialog_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ManageScreenLayoutsDialog_Fill_Panel.Location = New System.Drawing.Point(8, 150)
        Me.ManageScreenLayoutsDialog_Fill_Panel.Name = "ManageScreenLayoutsDialog_Fill_Panel"
        Me.ManageScreenLayoutsDialog_Fill_Panel.Size = New System.Drawing.Size(798, 492)
        Me.ManageScreenLayoutsDialog_Fill_Panel.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.41604!))
        Me.TableLayoutPanel1.Controls.Add(Me.layoutsGrid, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 176.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(798, 492)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'layoutsGrid
        '
        Me.layoutsGrid.AllowDrop = True
        Me.layoutsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.layoutsGrid.Location = New System.Drawing.Point(3, 3)
        Me.layoutsGrid.Name = "layoutsGrid"
        Me.layoutsGrid.Size = New System.Drawing.Size(792, 310)
        Me.layoutsGrid.TabIndex = 0
        Me.layoutsGrid.Text = "SCREEN LAYOUTS"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.gbPreviewImage, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 319)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(792, 170)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'gbPreviewImage
        '
        Me.gbPreviewImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPreviewImage.Controls.Add(Me.pbLayoutPreview)
        Me.gbPreviewImage.Location = New System.Drawing.Point(3, 3)
        Me.gbPreviewImage.Name = "gbPreviewImage"
        Me.gbPreviewImage.Size = New System.Drawing.Size(294, 164)
        Me.gbPreviewImage.TabIndex = 2
        Me.gbPreviewImage.Text = "PREVIEW"
        '
        'pbLayoutPreview
        '
        Me.pbLayoutPreview.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbLayoutPreview.Location = New System.Drawing.Point(22, 32)
        Me.pbLayoutPreview.Name = "pbLayoutPreview"
        Me.pbLayoutPreview.Size = New System.Drawing.Size(226, 81)
        Me.pbLayoutPreview.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.layoutPropertiesLabel, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(300, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(492, 170)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'layoutPropertiesLabel
        '
        Me.layoutPropertiesLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.FontData.SizeInPoints = 10.0!
        Me.layoutPropertiesLabel.Appearance = Appearance1
        Me.layoutPropertiesLabel.Location = New System.Drawing.Point(3, 3)
        Me.layoutPropertiesLabel.Name = "layoutPropertiesLabel"
        Me.layoutPropertiesLabel.Size = New System.Drawing.Size(486, 130)
        Me.layoutPropertiesLabel.TabIndex = 0
        Me.layoutPropertiesLabel.TabStop = True
        Me.layoutPropertiesLabel.Value = ""
        '
        '_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left
        '
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 150)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.Name = "_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left"
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 492)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left.ToolbarsManager = Me.screenLayoutsToolbarsManager
        '
        '_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right
        '
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(806, 150)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.Name = "_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right"
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 492)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right.ToolbarsManager = Me.screenLayoutsToolbarsManager
        '
        '_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top
        '
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.Name = "_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top"
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(814, 150)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top.ToolbarsManager = Me.screenLayoutsToolbarsManager
        '
        '_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom
        '
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 642)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.Name = "_ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom"
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(814, 8)
        Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.screenLayoutsToolbarsManager
        '
        'UltraControlContainerEditor1
        '
        Me.UltraControlContainerEditor1.ContainingControl = Me
        Me.UltraControlContainerEditor1.Name = "UltraControlContainerEditor1"
        '
        'ManageScreenLayoutsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 650)
        Me.Controls.Add(Me.ManageScreenLayoutsDialog_Fill_Panel)
        Me.Controls.Add(Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top)
        Me.Name = "ManageScreenLayoutsDialog"
        Me.Text = "Manage Screen Layouts"
        CType(Me.screenLayoutsToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManageScreenLayoutsDialog_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.ManageScreenLayoutsDialog_Fill_Panel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.layoutsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.gbPreviewImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPreviewImage.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.UltraControlContainerEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents screenLayoutsToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ManageScreenLayoutsDialog_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _ManageScreenLayoutsDialog_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ManageScreenLayoutsDialog_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ManageScreenLayoutsDialog_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ManageScreenLayoutsDialog_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutsGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gbPreviewImage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pbLayoutPreview As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutPropertiesLabel As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents UltraControlContainerEditor1 As Infragistics.Win.UltraWinEditors.UltraControlContainerEditor
End Class
