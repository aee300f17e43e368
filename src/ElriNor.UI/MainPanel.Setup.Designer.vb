Partial Class MainPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.MainPanel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.lblMode = New Infragistics.Win.Misc.UltraLabel()
        Me.ParentIdControl1 = New ElriNor.UI.ParentIdControl()
        Me.CustomCarrierControl1 = New ElriNor.UI.CustomCarrierControl()
        Me.ClearAllButton = New Infragistics.Win.Misc.UltraButton()
        Me.SubmitButton = New Infragistics.Win.Misc.UltraButton()
        Me.ReceiveSortControlPanel = New ElriNor.UI.ReceiveSortControl()
        Me.MultiplePanel = New ElriNor.UI.MultiplesControl()
        Me.AssetPickPanel = New ElriNor.Core.PickPanel()
        Me.layoutAssetPick = New System.Windows.Forms.TableLayoutPanel()
        Me.AssetTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.AssetLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.StatusPickPanel = New ElriNor.Core.PickPanel()
        Me.layoutStatus = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.StatusComboBox = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.MainPanelDockManager = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._MainPanelUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._MainPanelUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._MainPanelUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._MainPanelUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._MainPanelAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
        Me._MainPanel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MainPanelToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainPanel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainPanel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainPanel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.CurrentIdControl1 = New ElriNor.UI.CurrentIdControl()
        Me.MainPanel_Fill_Panel.SuspendLayout()
        Me.AssetPickPanel.SuspendLayout()
        Me.layoutAssetPick.SuspendLayout()
        CType(Me.AssetTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusPickPanel.SuspendLayout()
        Me.layoutStatus.SuspendLayout()
        CType(Me.StatusComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainPanelDockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainPanelToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPanel_Fill_Panel
        '
        Me.MainPanel_Fill_Panel.Controls.Add(Me.CurrentIdControl1)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.lblMode)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.ParentIdControl1)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.CustomCarrierControl1)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.ClearAllButton)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.SubmitButton)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.ReceiveSortControlPanel)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.MultiplePanel)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.AssetPickPanel)
        Me.MainPanel_Fill_Panel.Controls.Add(Me.StatusPickPanel)
        Me.MainPanel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainPanel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel_Fill_Panel.Name = "MainPanel_Fill_Panel"
        Me.MainPanel_Fill_Panel.Size = New System.Drawing.Size(838, 507)
        Me.MainPanel_Fill_Panel.TabIndex = 7
        '
        'lblMode
        '
        Me.lblMode.Appearance = Appearance28
        Me.lblMode.AutoSize = True
        Me.lblMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.MainPanelToolbarsManager.SetContextMenuUltra(Me.lblMode, "LayoutContextMenu")
        Me.lblMode.Font = New System.Drawing.Font("Arial", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblMode.Location = New System.Drawing.Point(5, 5)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(219, 24)
        Me.lblMode.TabIndex = 12
        Me.lblMode.Text = "Status: Receive / Verify"
        Me.lblMode.UseAppStyling = False
        '
        'ParentIdControl1
        '
        Me.ParentIdControl1.InputEnabled = False
        Me.ParentIdControl1.Location = New System.Drawing.Point(625, 5)
        Me.ParentIdControl1.Name = "ParentIdControl1"
        Me.ParentIdControl1.Size = New System.Drawing.Size(199, 63)
        Me.ParentIdControl1.TabIndex = 14
        '
        'CustomCarrierControl1
        '
        Me.CustomCarrierControl1.Location = New System.Drawing.Point(420, 5)
        Me.CustomCarrierControl1.Name = "CustomCarrierControl1"
        Me.CustomCarrierControl1.Size = New System.Drawing.Size(199, 60)
        Me.CustomCarrierControl1.TabIndex = 13
        '
        'ClearAllButton
        '
        Me.ClearAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearAllButton.Location = New System.Drawing.Point(3, 467)
        Me.ClearAllButton.Name = "ClearAllButton"
        Me.ClearAllButton.Size = New System.Drawing.Size(110, 36)
        Me.ClearAllButton.TabIndex = 8
        Me.ClearAllButton.Text = "&CLEAR ALL"
        '
        'SubmitButton
        '
        Me.SubmitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.FontData.BoldAsString = "True"
        Me.SubmitButton.Appearance = Appearance1
        Me.SubmitButton.Location = New System.Drawing.Point(741, 467)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(93, 36)
        Me.SubmitButton.TabIndex = 7
        Me.SubmitButton.Text = "&SUBMIT"
        '
        'ReceiveSortControlPanel
        '
        Me.ReceiveSortControlPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReceiveSortControlPanel.AutoSize = True
        Me.ReceiveSortControlPanel.Location = New System.Drawing.Point(2, 127)
        Me.ReceiveSortControlPanel.Name = "ReceiveSortControlPanel"
        Me.ReceiveSortControlPanel.Size = New System.Drawing.Size(832, 333)
        Me.ReceiveSortControlPanel.TabIndex = 4
        '
        'MultiplePanel
        '
        Me.MultiplePanel.Location = New System.Drawing.Point(299, 95)
        Me.MultiplePanel.Name = "MultiplePanel"
        Me.MultiplePanel.Size = New System.Drawing.Size(75, 28)
        Me.MultiplePanel.TabIndex = 2
        '
        'AssetPickPanel
        '
        Me.AssetPickPanel.Controls.Add(Me.layoutAssetPick)
        Me.AssetPickPanel.Location = New System.Drawing.Point(0, 93)
        Me.AssetPickPanel.Name = "AssetPickPanel"
        Me.AssetPickPanel.Size = New System.Drawing.Size(296, 34)
        Me.AssetPickPanel.TabIndex = 3
        '
        'layoutAssetPick
        '
        Me.layoutAssetPick.ColumnCount = 2
        Me.layoutAssetPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.08108!))
        Me.layoutAssetPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.91892!))
        Me.layoutAssetPick.Controls.Add(Me.AssetTextBox, 1, 0)
        Me.layoutAssetPick.Controls.Add(Me.AssetLabel, 0, 0)
        Me.layoutAssetPick.Margin = New System.Windows.Forms.Padding(0)
        Me.layoutAssetPick.Padding = New System.Windows.Forms.Padding(0)
        Me.layoutAssetPick.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutAssetPick.Location = New System.Drawing.Point(0, 0)
        Me.layoutAssetPick.Name = "layoutAssetPick"
        Me.layoutAssetPick.RowCount = 1
        Me.layoutAssetPick.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutAssetPick.Size = New System.Drawing.Size(296, 34)
        Me.layoutAssetPick.TabIndex = 3
        '
        'AssetTextBox
        '
        Me.AssetTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssetTextBox.Location = New System.Drawing.Point(94, 6)
        Me.AssetTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AssetTextBox.Name = "AssetTextBox"
        Me.AssetTextBox.StyleSetName = "ScanAssetIdStyle"
        Me.AssetTextBox.NullText = "Click Here To Scan"
        Me.AssetTextBox.ShowOverflowIndicator = True
        Me.AssetTextBox.Size = New System.Drawing.Size(199, 21)
        Me.AssetTextBox.TabIndex = 5
        Me.AssetTextBox.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'AssetLabel
        '
        Me.AssetLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.AssetLabel.Appearance = Appearance4
        Me.AssetLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.AssetLabel.Location = New System.Drawing.Point(3, 8)
        Me.AssetLabel.Name = "AssetLabel"
        Me.AssetLabel.Size = New System.Drawing.Size(85, 17)
        Me.AssetLabel.TabIndex = 2
        Me.AssetLabel.Text = "Tracking #:"
        '
        'StatusPickPanel
        '
        Me.StatusPickPanel.Controls.Add(Me.layoutStatus)
        Me.StatusPickPanel.Location = New System.Drawing.Point(2, 51)
        Me.StatusPickPanel.Name = "StatusPickPanel"
        Me.StatusPickPanel.Size = New System.Drawing.Size(271, 28)
        Me.StatusPickPanel.TabIndex = 6
        '
        'layoutStatus
        '
        Me.layoutStatus.ColumnCount = 2
        Me.layoutStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 32.84133!))
        Me.layoutStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.15867!))
        Me.layoutStatus.Controls.Add(Me.StatusLabel, 0, 0)
        Me.layoutStatus.Controls.Add(Me.StatusComboBox, 1, 0)
        Me.layoutStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutStatus.Location = New System.Drawing.Point(0, 0)
        Me.layoutStatus.Name = "layoutStatus"
        Me.layoutStatus.RowCount = 1
        Me.layoutStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutStatus.Size = New System.Drawing.Size(271, 28)
        Me.layoutStatus.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Top"
        Me.StatusLabel.Appearance = Appearance5
        Me.StatusLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(3, 4)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(83, 20)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = "Status:"
        '
        'StatusComboBox
        '
        Me.StatusComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusComboBox.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.StatusComboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.StatusComboBox.Location = New System.Drawing.Point(92, 3)
        Me.StatusComboBox.Name = "StatusComboBox"
        Me.StatusComboBox.Size = New System.Drawing.Size(176, 22)
        Me.StatusComboBox.TabIndex = 3
        Me.StatusComboBox.TabStop = False
        '
        'MainPanelDockManager
        '
        Me.MainPanelDockManager.AnimationEnabled = False
        Me.MainPanelDockManager.CompressUnpinnedTabs = False
        Me.MainPanelDockManager.DefaultPaneSettings.AllowClose = Infragistics.Win.DefaultableBoolean.[False]
        Me.MainPanelDockManager.DefaultPaneSettings.AllowDockAsTab = Infragistics.Win.DefaultableBoolean.[True]
        Me.MainPanelDockManager.DragWindowStyle = Infragistics.Win.UltraWinDock.DragWindowStyle.LayeredWindow
        Me.MainPanelDockManager.HostControl = Me
        Me.MainPanelDockManager.ShowCloseButton = False
        Me.MainPanelDockManager.UnpinnedTabHoverAction = Infragistics.Win.UltraWinDock.UnpinnedTabHoverAction.None
        '
        '_MainPanelUnpinnedTabAreaLeft
        '
        Me._MainPanelUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._MainPanelUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._MainPanelUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 0)
        Me._MainPanelUnpinnedTabAreaLeft.Name = "_MainPanelUnpinnedTabAreaLeft"
        Me._MainPanelUnpinnedTabAreaLeft.Owner = Me.MainPanelDockManager
        Me._MainPanelUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 507)
        Me._MainPanelUnpinnedTabAreaLeft.TabIndex = 0
        '
        '_MainPanelUnpinnedTabAreaTop
        '
        Me._MainPanelUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._MainPanelUnpinnedTabAreaTop.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._MainPanelUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 0)
        Me._MainPanelUnpinnedTabAreaTop.Name = "_MainPanelUnpinnedTabAreaTop"
        Me._MainPanelUnpinnedTabAreaTop.Owner = Me.MainPanelDockManager
        Me._MainPanelUnpinnedTabAreaTop.Size = New System.Drawing.Size(838, 0)
        Me._MainPanelUnpinnedTabAreaTop.TabIndex = 2
        '
        '_MainPanelUnpinnedTabAreaBottom
        '
        Me._MainPanelUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._MainPanelUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._MainPanelUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 507)
        Me._MainPanelUnpinnedTabAreaBottom.Name = "_MainPanelUnpinnedTabAreaBottom"
        Me._MainPanelUnpinnedTabAreaBottom.Owner = Me.MainPanelDockManager
        Me._MainPanelUnpinnedTabAreaBottom.Size = New System.Drawing.Size(838, 0)
        Me._MainPanelUnpinnedTabAreaBottom.TabIndex = 3
        '
        '_MainPanelUnpinnedTabAreaRight
        '
        Me._MainPanelUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._MainPanelUnpinnedTabAreaRight.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._MainPanelUnpinnedTabAreaRight.Location = New System.Drawing.Point(838, 0)
        Me._MainPanelUnpinnedTabAreaRight.Name = "_MainPanelUnpinnedTabAreaRight"
        Me._MainPanelUnpinnedTabAreaRight.Owner = Me.MainPanelDockManager
        Me._MainPanelUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 507)
        Me._MainPanelUnpinnedTabAreaRight.TabIndex = 1
        '
        '_MainPanelAutoHideControl
        '
        Me._MainPanelAutoHideControl.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._MainPanelAutoHideControl.Location = New System.Drawing.Point(0, 462)
        Me._MainPanelAutoHideControl.Name = "_MainPanelAutoHideControl"
        Me._MainPanelAutoHideControl.Owner = Me.MainPanelDockManager
        Me._MainPanelAutoHideControl.Size = New System.Drawing.Size(950, 24)
        Me._MainPanelAutoHideControl.TabIndex = 4
        '
        '_MainPanel_Toolbars_Dock_Area_Left
        '
        Me._MainPanel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainPanel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._MainPanel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainPanel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainPanel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._MainPanel_Toolbars_Dock_Area_Left.Name = "_MainPanel_Toolbars_Dock_Area_Left"
        Me._MainPanel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 507)
        Me._MainPanel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MainPanelToolbarsManager
        '
        'MainPanelToolbarsManager
        '
        Me.MainPanelToolbarsManager.DesignerFlags = 1
        Me.MainPanelToolbarsManager.DockWithinContainer = Me
        Me.MainPanelToolbarsManager.ShowFullMenusDelay = 500
        Me.MainPanelToolbarsManager.ShowQuickCustomizeButton = False
        Me.MainPanelToolbarsManager.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        '
        '_MainPanel_Toolbars_Dock_Area_Right
        '
        Me._MainPanel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainPanel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._MainPanel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainPanel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainPanel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(838, 0)
        Me._MainPanel_Toolbars_Dock_Area_Right.Name = "_MainPanel_Toolbars_Dock_Area_Right"
        Me._MainPanel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 507)
        Me._MainPanel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MainPanelToolbarsManager
        '
        '_MainPanel_Toolbars_Dock_Area_Top
        '
        Me._MainPanel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainPanel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._MainPanel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._MainPanel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainPanel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._MainPanel_Toolbars_Dock_Area_Top.Name = "_MainPanel_Toolbars_Dock_Area_Top"
        Me._MainPanel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(838, 0)
        Me._MainPanel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.MainPanelToolbarsManager
        '
        '_MainPanel_Toolbars_Dock_Area_Bottom
        '
        Me._MainPanel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainPanel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._MainPanel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainPanel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainPanel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 507)
        Me._MainPanel_Toolbars_Dock_Area_Bottom.Name = "_MainPanel_Toolbars_Dock_Area_Bottom"
        Me._MainPanel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(838, 0)
        Me._MainPanel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MainPanelToolbarsManager
        '
        'CurrentIdControl1
        '
        Me.CurrentIdControl1.Location = New System.Drawing.Point(464, 71)
        Me.CurrentIdControl1.Name = "CurrentIdControl1"
        Me.CurrentIdControl1.Size = New System.Drawing.Size(360, 42)
        Me.CurrentIdControl1.TabIndex = 15
        '
        'MainPanel
        '
        Me.Controls.Add(Me._MainPanelAutoHideControl)
        Me.Controls.Add(Me.MainPanel_Fill_Panel)
        Me.Controls.Add(Me._MainPanelUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._MainPanelUnpinnedTabAreaTop)
        Me.Controls.Add(Me._MainPanelUnpinnedTabAreaRight)
        Me.Controls.Add(Me._MainPanelUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._MainPanel_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainPanel_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainPanel_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._MainPanel_Toolbars_Dock_Area_Top)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "MainPanel"
        Me.Size = New System.Drawing.Size(838, 507)
        Me.MainPanel_Fill_Panel.ResumeLayout(False)
        Me.MainPanel_Fill_Panel.PerformLayout()
        Me.AssetPickPanel.ResumeLayout(False)
        Me.layoutAssetPick.ResumeLayout(False)
        Me.layoutAssetPick.PerformLayout()
        CType(Me.AssetTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusPickPanel.ResumeLayout(False)
        Me.layoutStatus.ResumeLayout(False)
        Me.layoutStatus.PerformLayout()
        CType(Me.StatusComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainPanelDockManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainPanelToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
