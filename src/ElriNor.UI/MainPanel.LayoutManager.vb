' Registers the main panel's containers, controls, grids, tab control, splitter and dockable panes
' with IntraLayoutManager, so the layout system can size, show or hide them under a localized
' friendly name. SetupLayoutManagerControls adds containers first, then controls with their sizing
' and visibility flags, and adds some only when the profile settings or custom version allow. Each
' dock-pane builder creates its DockableControlPane once, caches it in a field, adds it to
' MainPanelDockManager and registers it as a dock control. Each matching Init...Control method
' creates its content control once, calls the builder, then puts the control into the cached pane.
Imports Infragistics.Win.UltraWinDock
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Core.Configuration
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.IntraLayoutManager
Imports Intra.Resources.Core
Imports Elvetix.Contracts
Imports ElriNor.Core
Imports ElriNor.DataModels

Partial Public Class MainPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each entry pairs a form control, or a control type, with an ID and capability flags before
    ''' it goes into an IntraLayoutManager collection. The ctrl, grdCtrl, tabCtrl and splitCtrl
    ''' variables are reused, but every Add happens before the next New, so each wrapper stays in
    ''' its collection.
    ''' </summary>
    Private Sub SetupLayoutManagerControls()

        ' Three containers are registered: the fill panel as MainData, the item variables panel,
        ' and the history vars panel.
        Dim ictrl As IntraControlContainer = Nothing

        ictrl = New IntraControlContainer(MainPanel_Fill_Panel, IntraControlContainerID.MainData)
        IntraLayoutManager.Containers.Add(ictrl)

        ictrl = New IntraControlContainer(pnlItemVars, IntraControlContainerID.ItemVariables)
        IntraLayoutManager.Containers.Add(ictrl)

        ' ctlHistoryVars is created only by InitHistoryVarsControl, so that method must run before
        ' this one; reading MainPanel on Nothing would throw a NullReferenceException.
        ictrl = New IntraControlContainer(ctlHistoryVars.MainPanel, IntraControlContainerID.HistoryVars)
        IntraLayoutManager.Containers.Add(ictrl)

        Dim ctrl As IntraControl

        ' Only CanSetVisibility is set for the mode label; its sizing flags are left as the
        ' IntraControl constructor leaves them.
        ctrl = New IntraControl(lblMode, New IntraControlID(IntraControlIDs.isctModeLabel))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("mode_label")

        ctrl.CanSetVisibility = True
        IntraLayoutManager.Controls.Add(ctrl)

        ' The asset picker can be widened but not made taller, and CanSetVisibility False keeps
        ' the layout from hiding it.
        ctrl = New IntraControl(AssetPickPanel, New IntraControlID(IntraControlIDs.isctAsset))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("asset_id")

        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = False
        ctrl.CanSetVisibility = False

        IntraLayoutManager.Controls.Add(ctrl)

        ' The current location control can be hidden, and IsVisible False registers it as hidden
        ' from the start.
        ctrl = New IntraControl(CurrentIdControl1, New IntraControlID(IntraControlIDs.isctCurrentLocation))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("current_location")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = False
        ctrl.CanSetVisibility = True
        ctrl.IsVisible = False

        IntraLayoutManager.Controls.Add(ctrl)

        ' Status, multiples, custom carrier, clear all and submit are all registered as hideable;
        ' only multiples is kept from vertical sizing.
        ctrl = New IntraControl(StatusPickPanel, New IntraControlID(IntraControlIDs.isctStatus))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("status")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = True
        ctrl.CanSetVisibility = True

        IntraLayoutManager.Controls.Add(ctrl)

        ctrl = New IntraControl(MultiplePanel, New IntraControlID(IntraControlIDs.isctMultiples))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("multiples")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = False
        ctrl.CanSetVisibility = True

        IntraLayoutManager.Controls.Add(ctrl)

        ctrl = New IntraControl(CustomCarrierControl1, New IntraControlID(IntraControlIDs.isctCCControl))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("custom_carrier")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = True
        ctrl.CanSetVisibility = True

        IntraLayoutManager.Controls.Add(ctrl)

        ' When ParentChildEnabled is off in the profile's system settings, ParentIdControl1 gets
        ' no layout entry, so the layout manager cannot show, hide or size it.
        If ZenneRixData.GetProfileSettings.System.ParentChildEnabled Then
            ctrl = New IntraControl(ParentIdControl1, New IntraControlID(IntraControlIDs.isctParent))
            ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("parent_id")
            ctrl.CanSizeHorizontally = True
            ctrl.CanSizeVertically = True
            ctrl.CanSetVisibility = True

            IntraLayoutManager.Controls.Add(ctrl)
        End If

        ' The receive sort panel can be resized both ways but cannot be hidden, the same rule as
        ' for the asset picker.
        ctrl = New IntraControl(ReceiveSortControlPanel, New IntraControlID(IntraControlIDs.IsctReceiveSortControl))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("receive_sort_control")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = True
        ctrl.CanSetVisibility = False

        IntraLayoutManager.Controls.Add(ctrl)

        ctrl = New IntraControl(ClearAllButton, New IntraControlID(IntraControlIDs.IsctClearAllButton))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("clear_all_button")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = True
        ctrl.CanSetVisibility = True

        IntraLayoutManager.Controls.Add(ctrl)

        ctrl = New IntraControl(SubmitButton, New IntraControlID(IntraControlIDs.IsctSubmitButton))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("submit_button")
        ctrl.CanSizeHorizontally = True
        ctrl.CanSizeVertically = True
        ctrl.CanSetVisibility = True

        IntraLayoutManager.Controls.Add(ctrl)

        ' This entry is built from GetType(ManifestCountControl) rather than an instance, so the
        ' layout manager gets the control type, not a control from this panel.
        ctrl = New IntraControl(GetType(ManifestCountControl), New IntraControlID(IntraControlIDs.isctManifestCount))
        ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("manifest_item_count")
        ctrl.CanSetVisibility = True
        IntraLayoutManager.Controls.Add(ctrl)

        ' Only the FENVIVIK custom version offers the PO line item control for layout.
        If ZenneRixData.CustomVersion = Settings.CustomVersion.FENVIVIK Then
            ' Like the manifest count entry, this one is registered by type. It is added only when
            ' CustomVersion equals FENVIVIK.
            ctrl = New IntraControl(GetType(FenvivikPoLineItemControl), New IntraControlID(IntraControlIDs.isctFenvivikPoLineItemControl))
            ctrl.FriendlyName = ResourceValuesContext.Instance.GetString("po_line_item_receiving")
            ctrl.CanSetVisibility = True
            IntraLayoutManager.Controls.Add(ctrl)
        End If

        'Grids

        Dim grdCtrl As New IntraGridControl(GridID.ManifestItems, ReceiveSortControlPanel.CurrentAssetGrid)
        ' The manifest grid is the CurrentAssetGrid inside ReceiveSortControlPanel, so that
        ' panel's child controls must exist when this method runs.
        grdCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("manifest_grid")
        IntraLayoutManager.Grids.Add(grdCtrl)

        ' This grid is reached through the nested RecipLocSelectionControl1, as are the tab
        ' control and splitter below.
        grdCtrl = New IntraGridControl(GridID.RecipientLocations, ReceiveSortControlPanel.RecipLocSelectionControl1.RecipLocGrid)
        grdCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("recipient_location_grid")
        IntraLayoutManager.Grids.Add(grdCtrl)

        'Tab controls

        Dim tabCtrl As IntraTabControl

        ' The recipient location type tabs are registered under TabControlID.RecipLocTypeTabs.
        tabCtrl = New IntraTabControl(TabControlID.RecipLocTypeTabs, ReceiveSortControlPanel.RecipLocSelectionControl1.UltraTabControl1)
        tabCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("recipient_location_type_tab_control")
        IntraLayoutManager.TabControls.Add(tabCtrl)

        'Splitter controls

        Dim splitCtrl As IntraSplitterControl

        ' The splitter between the manifest and recipient selection areas is registered so the
        ' layout manager can handle its position.
        splitCtrl = New IntraSplitterControl(SplitterControlID.ManifestRecipSelectionSplitter, ReceiveSortControlPanel.UltraSplitter1)
        splitCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("manifest_recipient_selection_splitter_control")
        IntraLayoutManager.SplitterControls.Add(splitCtrl)

    End Sub

#Region " History Vars "

    ''' <summary>
    ''' Builds the history pane on the first call and returns the cached pane on later calls.
    ''' </summary>
    Private Function InitHistoryVarsControlDock() As DockableControlPane
        ' The early return keeps a second call from adding another pane to MainPanelDockManager
        ' and another entry to DockControls.
        If Not historyVarsDockableControlPane Is Nothing Then
            Return historyVarsDockableControlPane
        End If

        historyVarsDockableControlPane = New DockableControlPane(New Guid("228db6ba-2723-4102-ae5a-0977411d85df"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
        ' Tag carries a ControlPaneDockInfo with DockedRight and the HistoryVars window value.
        historyVarsDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.HistoryVars)

        historyVarsDockableControlPane.FlyoutSize = New Size(266, -1)
        historyVarsDockableControlPane.Key = "History"
        ' Unpinned and closed, so the pane starts hidden until it is opened.
        historyVarsDockableControlPane.Pinned = False
        historyVarsDockableControlPane.Closed = True

        historyVarsDockableControlPane.Size = New Size(100, 0)
        ' The same "history" resource string, upper-cased, is used for both the pane caption and
        ' its tab.
        historyVarsDockableControlPane.Text = ResourceValuesContext.Instance.GetString("history").ToUpper
        historyVarsDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("history").ToUpper

        ' The same icon key goes to four helpers, one each for the normal tab, selected tab,
        ' hot-tracked tab and caption.
        historyVarsDockableControlPane.Settings.TabAppearance.Image = ThemeIconHelper.DockTab_Icon("{mao-event-note}")
        historyVarsDockableControlPane.Settings.SelectedTabAppearance.Image = ThemeIconHelper.DockTab_SelectedTab_Icon("{mao-event-note}")
        historyVarsDockableControlPane.Settings.HotTrackingTabAppearance.Image = ThemeIconHelper.DockTab_HotTrackTab_Icon("{mao-event-note}")
        historyVarsDockableControlPane.Settings.CaptionAppearance.Image = ThemeIconHelper.DockTab_PaneCaption_Icon("{mao-event-note}")

        ' The pane is added to the dock manager before it is wrapped in an IntraDockControl and
        ' registered with the layout manager.
        MainPanelDockManager.ControlPanes.Add(historyVarsDockableControlPane)

        Dim dockCtrl As New IntraDockControl(IntraDockControlID.HistoryVars, historyVarsDockableControlPane)

        dockCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("history_vars")
        IntraLayoutManager.DockControls.Add(dockCtrl)

        Return historyVarsDockableControlPane
    End Function

    ''' <summary>
    ''' Runs its body only while ctlHistoryVars is Nothing, so the Note control and its pane are set
    ''' up once.
    ''' </summary>
    Private Sub InitHistoryVarsControl()
        If ctlHistoryVars Is Nothing Then
            ctlHistoryVars = New Note
            ZenneRixUiHelper.ApplyControlTheme(ctlHistoryVars)
            ctlHistoryVars.BorderStyle = BorderStyle.None

            ctlHistoryVars.AutoScroll = True

            ctlHistoryVars.Name = "History"
            ctlHistoryVars.TabIndex = 11
            ctlHistoryVars.Dock = DockStyle.Fill

            ' The builder must run first, because the next line sets Control on
            ' historyVarsDockableControlPane, which is Nothing until the builder creates it.
            InitHistoryVarsControlDock()
            historyVarsDockableControlPane.Control = ctlHistoryVars
        End If
    End Sub

#End Region

#Region " Flags "

    ''' <summary>
    ''' Follows the same cached build-once pattern as the history pane. It also sets
    ''' OriginalControlBounds and a 100 by 100 Size, and sets no tab or caption images.
    ''' </summary>
    Private Function InitFlagsControlDock() As DockableControlPane
        If Not flagsDockableControlPane Is Nothing Then
            Return flagsDockableControlPane
        End If

        flagsDockableControlPane = New DockableControlPane(New Guid("d6a72865-1416-40d7-bdd1-4252c629a415"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
        flagsDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.Flags)

        flagsDockableControlPane.FlyoutSize = New Size(266, -1)
        flagsDockableControlPane.Key = "Flag"
        flagsDockableControlPane.OriginalControlBounds = New System.Drawing.Rectangle(320, 16, 240, 152)
        flagsDockableControlPane.Closed = True
        flagsDockableControlPane.Pinned = False
        flagsDockableControlPane.Size = New Size(100, 100)
        flagsDockableControlPane.Text = ResourceValuesContext.Instance.GetString("alerts").ToUpper
        flagsDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("alerts").ToUpper
        MainPanelDockManager.ControlPanes.Add(flagsDockableControlPane)

        Dim dockCtrl As New IntraDockControl(IntraDockControlID.FlagsAlert, flagsDockableControlPane)

        dockCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("flags_alerts")
        IntraLayoutManager.DockControls.Add(dockCtrl)

        Return flagsDockableControlPane
    End Function

    ''' <summary>
    ''' Creates the FlagControl once, attaches it to the flags pane, and subscribes to changes in
    ''' the current manifest's flag list.
    ''' </summary>
    Private Sub InitFlagsControl()
        If Flags Is Nothing Then
            Flags = New FlagControl
            ZenneRixUiHelper.ApplyControlTheme(Flags)
            Flags.Font = New System.Drawing.Font("Arial", 8.25!)
            Flags.Location = New System.Drawing.Point(0, 26)
            Flags.Name = "Flags"
            Flags.Dock = DockStyle.Fill
            Flags.TabIndex = 9
            ' The pane must exist before its Control is set on the next line.
            InitFlagsControlDock()
            flagsDockableControlPane.Control = Flags
            ' UpdateFlagsText is called only after the pane exists and holds the control.
            UpdateFlagsText()
            ' The handler is added inside the Nothing check, so it is subscribed once for each
            ' FlagControl created here.
            AddHandler AssetManifest.Current.Flags.ListChanged, AddressOf AssetManifestFlags_ListChanged
        End If
    End Sub

#End Region

#Region " Asset files "

    ''' <summary>
    ''' Builds the attachments pane with the same cached build-once pattern as the other panes.
    ''' </summary>
    Private Function InitAssetFilesControlDock() As DockableControlPane
        If Not filesDockableControlPane Is Nothing Then
            Return filesDockableControlPane
        End If

        filesDockableControlPane = New DockableControlPane(New Guid("caa7ceea-e037-401c-b555-cfd65e97c559"), New Guid("00000000-0000-0000-0000-000000000000"), -1, New Guid("b0e827bb-282b-4631-b54a-20ddc8084ab0"), -1)
        filesDockableControlPane.Tag = New ControlPaneDockInfo(DockedLocation.DockedRight, SpeedConsoleWindows.Attachments)

        filesDockableControlPane.FlyoutSize = New Size(266, -1)

        filesDockableControlPane.Key = "AssetFiles"
        filesDockableControlPane.OriginalControlBounds = New System.Drawing.Rectangle(320, 16, 240, 152)
        filesDockableControlPane.Pinned = False
        filesDockableControlPane.Closed = True
        filesDockableControlPane.Size = New Size(100, 100)
        filesDockableControlPane.Text = ResourceValuesContext.Instance.GetString("attachments").ToUpper
        filesDockableControlPane.TextTab = ResourceValuesContext.Instance.GetString("attachments").ToUpper
        ' For each image, SelectImage is given a normal and a high-contrast image; the caption
        ' gets the Light normal image, while the three tab states get the Dark one.
        filesDockableControlPane.Settings.TabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AssetFiles_Dark_20x20, SharedResourceHelper.AssetFiles_Dark_HighContrast_20x20)
        filesDockableControlPane.Settings.SelectedTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AssetFiles_Dark_20x20, SharedResourceHelper.AssetFiles_Dark_HighContrast_20x20)
        filesDockableControlPane.Settings.HotTrackingTabAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AssetFiles_Dark_20x20, SharedResourceHelper.AssetFiles_Dark_HighContrast_20x20)
        filesDockableControlPane.Settings.CaptionAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AssetFiles_Light_20x20, SharedResourceHelper.AssetFiles_Dark_HighContrast_20x20)
        MainPanelDockManager.ControlPanes.Add(filesDockableControlPane)

        Dim dockCtrl As New IntraDockControl(IntraDockControlID.AssetFileAttachment, filesDockableControlPane)

        dockCtrl.FriendlyName = ResourceValuesContext.Instance.GetString("asset_file_attachment")
        IntraLayoutManager.DockControls.Add(dockCtrl)

        Return filesDockableControlPane
    End Function

    ''' <summary>
    ''' Creates the AssetFilesControl once, builds or reuses its pane, then sets the pane's Control.
    ''' As with the other panes, the builder call must come before that assignment.
    ''' </summary>
    Private Sub InitAssetFilesControl()
        If assetFilesControl Is Nothing Then
            assetFilesControl = New AssetFilesControl()
            ZenneRixUiHelper.ApplyControlTheme(assetFilesControl)
            assetFilesControl.Location = New System.Drawing.Point(0, 0)
            assetFilesControl.Name = "AssetFiles"
            assetFilesControl.Dock = DockStyle.Fill

            InitAssetFilesControlDock()
            filesDockableControlPane.Control = assetFilesControl
        End If
    End Sub

#End Region

End Class
