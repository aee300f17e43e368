' Builds three dockable panes in the main panel's dock manager: scan history, a to-do list and an
' item var panel. Each pane is created lazily by an Init...ControlDock function that caches it in
' a field and registers it with MainPanelDockManager and IntraLayoutManager.DockControls on first
' creation. The matching Init...Control routine builds the hosted control, calls the dock function
' for its side effect of filling the field, then assigns the control to the pane. The item var
' pane also gets a stack of ItemVarControl rows and a two-button toolbar whose clicks write
' per-screen client settings for the current screen mode.
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree

Imports TalriTia
Imports TalriTia.Core

Imports Intra
Imports Elvetix.Contracts
Imports Elvetix.Core
Imports Elvetix.Core.AdvancedRelationships.Desktop.Conditions
Imports Elvetix.Desktop.Core
Imports Elvetix.Labels
Imports Intra.Resources
Imports Intra.Resources.Core
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.IntraLayoutManager

Imports ElriNor.Core
Imports ElriNor.CSharp
Imports ElriNor.DataModels
Imports ElriNor.UI.SettingsPanel
Partial Public Class MainPanel
    Inherits System.Windows.Forms.UserControl

#Region "Docking Panes"

#End Region

#Region "Item Var Toolbar"
#End Region

#Region "Initialize Dockable Panes"

#Region "Scan History Dockable Panels Init"
    ''' <summary>
    ''' Returns the cached pane when one exists, so the pane and both registrations below happen
    ''' once per MainPanel. A new pane starts closed and unpinned, so it is not visible until some
    ''' other code shows it.
    ''' </summary>
    Private Function InitScanHistoryControlDock() As DockableControlPane
        If scanHistoryDockableControlPane IsNot Nothing Then
            Return scanHistoryDockableControlPane
        End If

        scanHistoryDockableControlPane = New DockableControlPane(New Guid("41c1eec3-366a-4f96-9a99-18aecc5445c0"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("9b36d8cb-7e03-49d9-9163-08614800e1ce"), -1)
        ' The Tag pairs the top docking side with the scan history window id. FlyoutSize gives
        ' only a height of 150, while the left-docked to-do pane below gives only a width.
        scanHistoryDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedTop, SpeedConsoleWindows.ScanHistory)
        scanHistoryDockableControlPane.FlyoutSize = New Size(-1, 150)
        scanHistoryDockableControlPane.Key = "AssetHistory"
        scanHistoryDockableControlPane.OriginalControlBounds = New Rectangle(248, 488, 432, 150)

        scanHistoryDockableControlPane.Closed = True
        scanHistoryDockableControlPane.Pinned = False

        scanHistoryDockableControlPane.Text = "AssetHistoryControlPanel"
        scanHistoryDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("asset_history")

        ' The resource string is formatted with the asset name from the profile settings. That one
        ' text then becomes the caption, tab text and tooltip, replacing the two values assigned
        ' just above.
        Dim text As String = ResourceValuesContext.Instance.GetString("scanned_blank_history", ZenneRixData.GetProfileSettings().SpeedConsole.AssetName)
        scanHistoryDockableControlPane.Text = text
        scanHistoryDockableControlPane.TextTab = text
        scanHistoryDockableControlPane.ToolTipTab = text

        ' The same icon key goes to four helpers, one each for the normal tab, selected tab,
        ' hot-tracked tab and caption appearances.
        scanHistoryDockableControlPane.Settings.TabAppearance.Image = ThemeIconHelper.DockTab_Icon("{fas-history}")
        scanHistoryDockableControlPane.Settings.SelectedTabAppearance.Image = ThemeIconHelper.DockTab_SelectedTab_Icon("{fas-history}")
        scanHistoryDockableControlPane.Settings.HotTrackingTabAppearance.Image = ThemeIconHelper.DockTab_HotTrackTab_Icon("{fas-history}")
        scanHistoryDockableControlPane.Settings.CaptionAppearance.Image = ThemeIconHelper.DockTab_PaneCaption_Icon("{fas-history}")
        ' The pane is added to the dock manager before it is wrapped for the layout manager. The
        ' guard at the top keeps both collections free of duplicates on later calls.
        MainPanelDockManager.ControlPanes.Add(scanHistoryDockableControlPane)

        Dim ctrl = New IntraDockControl(IntraDockControlID.ScanHistory, scanHistoryDockableControlPane)
        ctrl.FriendlyName = "Scan History"
        IntraLayoutManager.DockControls.Add(ctrl)
        Return scanHistoryDockableControlPane
    End Function

    ''' <summary>
    ''' Does nothing once AssetHistoryControlPanel exists, so the control, pane link and grid
    ''' registration each happen only once.
    ''' </summary>
    Private Sub InitScanHistoryControl()
        If AssetHistoryControlPanel Is Nothing Then
            AssetHistoryControlPanel = New ScanHistoryControl()
            ZenneRixUiHelper.ApplyControlTheme(AssetHistoryControlPanel)
            AssetHistoryControlPanel.Location = New Point(0, 0)
            AssetHistoryControlPanel.Name = "AssetHistoryControlPanel"
            AssetHistoryControlPanel.Dock = DockStyle.Fill
            AssetHistoryControlPanel.TabIndex = 1

            ' The return value is ignored. The next line depends on this call having set
            ' scanHistoryDockableControlPane, which it does on both the cached and the new path.
            InitScanHistoryControlDock()
            scanHistoryDockableControlPane.Control = AssetHistoryControlPanel

            ' Registers the history grid inside the panel with the layout manager under a
            ' localized friendly name.
            Dim grdCtrl = New IntraGridControl(GridID.ScanHistory, AssetHistoryControlPanel.HistoryAssetGrid)
            grdCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("scan_history_grid")
            IntraLayoutManager.Grids.Add(grdCtrl)
        End If
    End Sub

#End Region

#Region "To Do Dockable Panes Init"
    ''' <summary>
    ''' Same caching pattern as the scan history pane. This one is tagged for the left side, has a
    ''' fixed flyout width of 340 and an upper-cased localized title.
    ''' </summary>
    Private Function InitToDoControlDock() As DockableControlPane
        If (todoDockableControlPane IsNot Nothing) Then
            Return todoDockableControlPane
        End If
        todoDockableControlPane = New DockableControlPane(New Guid("cb6dae62-d065-412f-942b-11d66538207e"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("ea736c37-045d-4f30-b8fd-6a034ed65513"), -1)
        todoDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedLeft, SpeedConsoleWindows.ToDos)
        todoDockableControlPane.FlyoutSize = New Size(340, -1)
        todoDockableControlPane.Key = "ToDo"
        todoDockableControlPane.Closed = True
        todoDockableControlPane.Pinned = False
        todoDockableControlPane.OriginalControlBounds = New Rectangle(112, 8, 350, 336)
        todoDockableControlPane.Size = New Size(350, 300)
        Dim text As String = ResourceValuesContext.Instance.GetString("todos").ToUpper()
        todoDockableControlPane.TextTab = text
        todoDockableControlPane.Text = text

        ' The three tab states use the dark to-do image, while the caption uses the light one.
        ' SelectImage also receives a high-contrast alternative each time.
        todoDockableControlPane.Settings.TabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ToDo_Dark_20x20, SharedResourceHelper.ToDo_Dark_HighContrast_20x20)
        todoDockableControlPane.Settings.SelectedTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ToDo_Dark_20x20, SharedResourceHelper.ToDo_Dark_HighContrast_20x20)
        todoDockableControlPane.Settings.HotTrackingTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ToDo_Dark_20x20, SharedResourceHelper.ToDo_Dark_HighContrast_20x20)
        todoDockableControlPane.Settings.CaptionAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ToDo_Light_20x20, SharedResourceHelper.ToDo_Dark_HighContrast_20x20)
        MainPanelDockManager.ControlPanes.Add(todoDockableControlPane)

        Dim dockCtrl = New IntraDockControl(IntraDockControlID.ToDoList, todoDockableControlPane)
        dockCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("todo")
        IntraLayoutManager.DockControls.Add(dockCtrl)
        Return todoDockableControlPane
    End Function

    ''' <summary>
    ''' Behaves differently on repeat calls. The first call only creates the control and the pane,
    ''' which the dock function leaves closed and unpinned. Any later call takes the first branch
    ''' and makes the existing pane visible and pinned.
    ''' </summary>
    Private Sub InitToDoControl()
        If todoDockableControlPane IsNot Nothing Then
            ' A pane that is no longer attached to a dock area is put back at index 0 of the left
            ' area, so it becomes the first pane there, before Show and Pin run.
            If todoDockableControlPane.DockAreaPane Is Nothing Then
                DockAreaLeft.Panes.Insert(todoDockableControlPane, 0)
            End If
            todoDockableControlPane.Show()
            todoDockableControlPane.Pin()
        Else
            ' AutoScroll is switched off on the to-do control, which fills the pane.
            toDoControl = New ToDoControl()
            toDoControl.Dock = DockStyle.Fill
            toDoControl.AutoScroll = False
            InitToDoControlDock()
            todoDockableControlPane.Control = toDoControl
        End If
    End Sub
#End Region

#Region "Item Var Docking Panes Init"
    ''' <summary>
    ''' Same caching pattern, tagged for the right side with a flyout width of 266. The tab, caption
    ''' and tooltip all end up as the formatted asset-name info string.
    ''' </summary>
    Private Function InitItemVarsControlDock() As DockableControlPane
        If (itemVarsDockableControlPane IsNot Nothing) Then
            Return itemVarsDockableControlPane
        End If

        itemVarsDockableControlPane = New DockableControlPane(New Guid("e9a05f66-e158-4829-96c8-9a43afa1dc11"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
        itemVarsDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.ItemVars)
        itemVarsDockableControlPane.FlyoutSize = New Size(266, -1)

        itemVarsDockableControlPane.Closed = True
        itemVarsDockableControlPane.Pinned = False
        itemVarsDockableControlPane.Key = "ItemVar"

        itemVarsDockableControlPane.OriginalControlBounds = New Rectangle(112, 8, 168, 336)
        itemVarsDockableControlPane.Size = New Size(173, 296)

        itemVarsDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("package_info").ToUpper()
        Dim itemVarsDockControlText As String = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName
        itemVarsDockableControlPane.Text = ResourceValuesContext.Instance.GetString("title_assetname_info", itemVarsDockControlText)
        itemVarsDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("title_assetname_info", itemVarsDockControlText)
        itemVarsDockableControlPane.ToolTipTab = ResourceValuesContext.Instance.GetString("title_assetname_info", itemVarsDockControlText)

        itemVarsDockableControlPane.Settings.TabAppearance.Image = ThemeIconHelper.DockTab_Icon("{mao-inventory-2}")
        itemVarsDockableControlPane.Settings.SelectedTabAppearance.Image = ThemeIconHelper.DockTab_SelectedTab_Icon("{mao-inventory-2}")
        itemVarsDockableControlPane.Settings.HotTrackingTabAppearance.Image = ThemeIconHelper.DockTab_HotTrackTab_Icon("{mao-inventory-2}")
        itemVarsDockableControlPane.Settings.CaptionAppearance.Image = ThemeIconHelper.DockTab_PaneCaption_Icon("{mao-inventory-2}")
        MainPanelDockManager.ControlPanes.Add(itemVarsDockableControlPane)

        Dim dockCtrl = New IntraDockControl(IntraDockControlID.ItemVars, itemVarsDockableControlPane)
        dockCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("itemvars")
        IntraLayoutManager.DockControls.Add(dockCtrl)
        Return itemVarsDockableControlPane
    End Function

    ''' <summary>
    ''' Returns early once the pane exists, so the row controls, the dictionary and the toolbar are
    ''' built only on the first call.
    ''' </summary>
    Private Sub InitItemVarsControl()
        If (itemVarsDockableControlPane IsNot Nothing) Then
            Return
        End If

        ' Maps each var Id to its row control. Dictionary.Add throws if two enabled vars share an
        ' Id.
        _hshItemVarControls = New Dictionary(Of Integer, ItemVarControl)()

        Dim toolbarsManager = New UltraToolbarsManager()

        pnlItemVars = New Panel()

        itemVarsControl = New Panel()
        ' Layout is suspended on both panels while rows and the toolbar are added. It is resumed
        ' with True at the end so a single layout pass runs.
        itemVarsControl.SuspendLayout()
        pnlItemVars.SuspendLayout()

        InitItemVarsControlDock()
        itemVarsDockableControlPane.Control = itemVarsControl
        itemVarsControl.Dock = DockStyle.Fill
        itemVarsControl.AutoScroll = False

        ' pnlItemVars scrolls the rows, while the outer itemVarsControl does not scroll and hosts
        ' both the toolbar and this panel.
        pnlItemVars.Dock = DockStyle.Fill
        pnlItemVars.AutoScroll = True
        ' Rows stack downward from a 4-pixel margin with no gap between them. For example, a first
        ' row 30 pixels high sits at y=4 and ends at 34, so the second row starts at y=34.
        Dim left As Integer = 4
        Dim top As Integer = 4
        For Each pair In Asset.ItemVarProperties
            Dim var = pair.Value
            ' Disabled vars get no row and no dictionary entry.
            If var.Enabled Then
                Dim control = New ItemVarControl(var)
                Dim source = New AdvRelSourceField(AdvRelSourceFields.ItemVar, var.Id)
                ' Registers the row's base control with the advanced relationship processor, keyed
                ' by the ItemVar source kind and the var Id.
                AdvRelProcessor.AddFocusableControl(control.BaseControl, source)
                control.SuspendLayout()
                control.Location = New Point(left, top)
                ' The tab order follows var Id, not the order in which rows are enumerated.
                control.TabIndex = var.Id
                ' The next row's top is taken from Bottom before the width is set. Only the width
                ' changes afterwards, so the height and Bottom used here are not affected.
                top = control.Bottom
                Dim pnl As Control = pnlItemVars
                pnl.Controls.Add(control)
                ' Width is the panel's current width minus both margins, for example 200 - 8 =
                ' 192. The right anchor then stretches the row as the panel resizes.
                control.Width = pnl.Width - (left * 2)
                control.Anchor = (AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right)
                control.ResumeLayout(False)

                _hshItemVarControls.Add(var.Id, control)
            End If
        Next
        ' The toolbar is docked inside itemVarsControl and locked against runtime customization.
        ' With the new theme it gets a solid light-gray border and a white background.
        Dim itemVarToolBar As UltraToolbarsManager = New UltraToolbarsManager()
        itemVarToolBar.DockWithinContainer = itemVarsControl
        itemVarToolBar.ToolbarSettings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.None
        itemVarToolBar.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.False
        itemVarToolBar.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.True
        itemVarToolBar.ToolbarSettings.ToolDisplayStyle = ToolDisplayStyle.DefaultForToolType
        itemVarToolBar.RuntimeCustomizationOptions = RuntimeCustomizationOptions.None
        itemVarToolBar.LockToolbars = True
        If ZenneRixUiHelper.UseNewTheme Then
            itemVarToolBar.ToolbarSettings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Solid
            itemVarToolBar.ToolbarSettings.Appearance.BorderColor = ZenneRixUiHelper.ThemeColors.Light_Light_Gray
            itemVarToolBar.ToolbarSettings.Appearance.BackColor = ZenneRixUiHelper.ThemeColors.White
            itemVarToolBar.ToolbarSettings.DockedAppearance.BackColor = Color.White
            itemVarToolBar.ToolbarSettings.FloatingAppearance.BackColor = Color.White
        End If
        ' Both handlers are attached once, since this code runs only on the first build.
        AddHandler itemVarToolBar.ToolClick, AddressOf ItemVarToolBar_ToolClick
        AddHandler itemVarToolBar.MouseEnterElement, AddressOf ItemVarToolBar_MouseEnterElement

        Dim defaultTools As Infragistics.Win.UltraWinToolbars.UltraToolbar = New UltraToolbar("toolbar")

        ' The lookup toggle can be clicked only when the client settings allow configuring item
        ' var lookup.
        _itemVarLookupEnabledControl = New StateButtonTool("ItemVarLookup")
        _itemVarLookupEnabledControl.SharedProps.Caption = ResourceValuesContext.Instance.GetString("lookup")
        _itemVarLookupEnabledControl.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_enable_itemvar_lookup")
        _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.Appearance.Image =
            ZenneRixUiHelper.SelectImage(SharedResourceHelper.Lookup_Light_Small, SharedResourceHelper.Lookup_Dark_HighContrast_Small)
        _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.HotTrackAppearance.Image =
            ZenneRixUiHelper.SelectImage(SharedResourceHelper.Lookup_Dark_Small, SharedResourceHelper.Lookup_Dark_HighContrast_Small)
        _itemVarLookupEnabledControl.SharedProps.Enabled = ZenneRixData.GetClientSettings().Misc.AllowConfigureItemVarLookup

        ' The apply-to-all toggle has no caption, only a tooltip and an image. Its enabled state
        ' comes from a separate client-settings flag.
        _itemVarApplyToAllControl = New StateButtonTool("ItemVarApplyType")
        _itemVarApplyToAllControl.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_enable_apply_to_all_itemvars")
        _itemVarApplyToAllControl.SharedProps.AppearancesSmall.Appearance.Image =
            ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Light_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
        _itemVarApplyToAllControl.SharedProps.AppearancesSmall.HotTrackAppearance.Image =
            ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Dark_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
        _itemVarApplyToAllControl.SharedProps.Enabled = ZenneRixData.GetClientSettings().Misc.AllowConfigureItemVarsApplyToAll

        ' The new theme uses dark images for the normal state and light images for the pressed
        ' state, shown on a bluish pressed background, with a matching hot-track border.
        If ZenneRixUiHelper.UseNewTheme Then
            _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.Appearance.Image =
                ZenneRixUiHelper.SelectImage(SharedResourceHelper.Lookup_Dark_Small, SharedResourceHelper.Lookup_Dark_HighContrast_Small)
            _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.PressedAppearance.BackColor = ZenneRixUiHelper.ThemeColors.Blueish_v8
            _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.PressedAppearance.Image =
                ZenneRixUiHelper.SelectImage(SharedResourceHelper.Lookup_Light_Small, SharedResourceHelper.Lookup_Dark_HighContrast_Small)
            _itemVarLookupEnabledControl.SharedProps.AppearancesSmall.HotTrackAppearance.BorderColor = ZenneRixUiHelper.ThemeColors.Blueish_v8

            _itemVarApplyToAllControl.SharedProps.AppearancesSmall.Appearance.Image =
                ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Dark_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
            _itemVarApplyToAllControl.SharedProps.AppearancesSmall.PressedAppearance.BackColor = ZenneRixUiHelper.ThemeColors.Blueish_v8
            _itemVarApplyToAllControl.SharedProps.AppearancesSmall.PressedAppearance.Image =
                ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Light_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
            _itemVarApplyToAllControl.SharedProps.AppearancesSmall.HotTrackAppearance.BorderColor = ZenneRixUiHelper.ThemeColors.Blueish_v8
        End If

        ' With a screen mode set, the per-screen client settings are copied into the current
        ' manifest settings and mirrored in the buttons' checked state. With ScreenMode.None,
        ' neither the manifest nor the buttons are touched here.
        If AssetManifest.Current.Mode <> ScreenMode.None Then
            AssetManifest.Current.Settings.LookupItemVars = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LookupItemVarValuesEnabled
            _itemVarLookupEnabledControl.Checked = AssetManifest.Current.Settings.LookupItemVars
            AssetManifest.Current.Settings.ApplyItemVarsToAllItems = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ApplyItemVarsToAllItems
            _itemVarApplyToAllControl.Checked = AssetManifest.Current.Settings.ApplyItemVarsToAllItems
        End If

        ' The tools are added to the manager's Tools collection before the toolbar adds them by
        ' key, because AddTool looks the key up in that collection.
        defaultTools.DockedPosition = DockedPosition.Top
        itemVarToolBar.Toolbars.AddRange(New UltraToolbar() {defaultTools})
        itemVarToolBar.Tools.Add(_itemVarLookupEnabledControl)
        itemVarToolBar.Tools.Add(_itemVarApplyToAllControl)
        defaultTools.Tools.AddTool(_itemVarLookupEnabledControl.Key)
        defaultTools.Tools.AddTool(_itemVarApplyToAllControl.Key)

        ' The row panel is added after the toolbar has been docked into the same container, and it
        ' fills the space the toolbar leaves.
        itemVarsControl.Controls.Add(pnlItemVars)

        pnlItemVars.ResumeLayout(True)
        itemVarsControl.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Writes the clicked button's checked state into the client settings for the current screen
    ''' mode. Tools with any other key are ignored.
    ''' </summary>
    Private Sub ItemVarToolBar_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs)
        Select Case e.Tool.Key
            Case _itemVarLookupEnabledControl.Key
                ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LookupItemVarValuesEnabled = CType(e.Tool, StateButtonTool).Checked
            Case _itemVarApplyToAllControl.Key
                ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ApplyItemVarsToAllItems = CType(e.Tool, StateButtonTool).Checked
        End Select
    End Sub
#End Region

#End Region
End Class
