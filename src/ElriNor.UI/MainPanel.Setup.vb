' Builds and tears down the main scanning panel. The constructor suspends layout, applies theme
' images and localized captions, and builds a context menu in code holding the random-ID tool. It
' also subscribes to dock manager, layout manager and relationship processor events, then resumes
' layout once everything is set. Side windows come up through OpenWindow or the layout manager's
' DockControlInitialize callback: each calls the matching Init routine, then finds the pane by the
' ControlPaneDockInfo in its Tag and shows it. CleanupResources reverses this by dropping
' subscriptions, stripping panes, disposing hosted controls and clearing the layout manager.
Imports Elvetix.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock
Imports ElriNor.DataModels

Imports ElriNor.Core
Imports Elvetix.Core.AdvancedRelationships
Imports Elvetix.Core.AdvancedRelationships.ActionType
Imports Intra.Resources.Core
Imports Elvetix.Contracts.Data
Imports Intra.DesktopClient.Resources
Imports Elvetix.Core.Win.UI.IntraLayoutManager
Imports Infragistics.Win
Partial Public Class MainPanel
    Inherits UserControl

    Private _bToggleState As Boolean = False
    Private pc2 As New PickControl()

    Public Sub New()
        ' Resets the shared Asset data model before any designer control is created.
        Global.ElriNor.DataModels.Asset.Reinitialize()
        InitializeComponent()

        Me.BackColor = ZenneRixUiHelper.MainScreenBackgroundColor
        SubmitButton.StyleSetName = "PrimaryButton"
        StatusComboBox.AccessibleName = "Status"
        ' The accessible name follows the profile's configured asset name, so it reads as that
        ' name followed by " Number".
        AssetTextBox.AccessibleName = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " Number"

        ' Layout is suspended on the fill panel, the control and the dock manager so that the
        ' size, pane and tool changes below are laid out once when they resume at the end of the
        ' constructor.
        MainPanel_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        MainPanelDockManager.SuspendLayout()

        MainPanelDockManager.ImageSizeTab = New Size(20, 20)
        MainPanelDockManager.ImageSizeCaption = New Size(20, 20)
        ' This panel's dock manager is handed to the layout manager before the
        ' DockControlInitialize subscription, so the callbacks it raises are answered with this
        ' panel's panes; CleanupResources removes the handler and clears the layout manager.
        IntraLayoutManager.MainDockManager = MainPanelDockManager
        AddHandler IntraLayoutManager.DockControlInitialize, AddressOf IntraLayoutManager_DockControlInitialize

        AssetTextBox.Appearance.Image = SharedResourceHelper.Barcode_Dark_HighContrast_23x16

        InitializeControls()
        InitManifest()

        ' AssetLabel gets a resource caption here but is reassigned further down to the profile
        ' asset name followed by " #:", and that later value is the one that stays.
        AssetLabel.Text = ResourceValuesContext.Instance.GetString("tracking_number")
        StatusLabel.Text = ResourceValuesContext.Instance.GetString("status")
        ClearAllButton.Text = ResourceValuesContext.Instance.GetString("button_main_clear_all")
        SubmitButton.Text = ResourceValuesContext.Instance.GetString("button_main_submit")

        ' A fresh appearance comes back from the shared factory, so swapping its image for the new
        ' theme touches only this text box.
        Dim nullTextAppearance As Infragistics.Win.Appearance = GetAssetScanTextBoxNullTextAppearance()
        If ZenneRixUiHelper.UseNewTheme Then
            nullTextAppearance.Image = SharedResourceHelper.Barcode_Dark_23x16
        End If
        AssetTextBox.NullTextAppearance = nullTextAppearance

        ' The multiple panel is placed at the same top as the pick panel, and the pick panel is
        ' shrunk to exactly the text box height.
        MultiplePanel.Top = AssetPickPanel.Top
        AssetPickPanel.ClientSize = New Size(AssetPickPanel.ClientSize.Width, AssetTextBox.Height)

        SubmitButton.ImageSize = New Size(24, 24)
        If ZenneRixUiHelper.UseNewTheme Then
            SubmitButton.Appearance.Image = ThemeResourcesV7.ButtonIcons.Submit_Light
        Else
            ' SelectImage is given both the normal and the high-contrast submit icons and returns
            ' the one to use.
            SubmitButton.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Submit_24x24, SharedResourceHelper.Submit_Dark_HighContrast_24x24)
        End If

        ClearAllButton.ImageSize = New Size(24, 24)
        ' Under the new theme the clear button gets no image here.
        If Not ZenneRixUiHelper.UseNewTheme Then
            ClearAllButton.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Eraser_24x24, SharedResourceHelper.Eraser_Dark_HighContrast_24x24)
        End If

        Me.Font = GlobalLibrary.UserFont

        ' The context menu and its tool are built in code; both must be added to the toolbars
        ' manager's Tools collection before AddTool can attach the tool to the menu by key.
        assetBoxContextMenu = New PopupMenuTool("AssetBoxContextMenu")
        genUniqueAssetIdTool = New ButtonTool("RandomID")
        genUniqueAssetIdTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("generate_random_id") & "  (Ctrl+N)"

        MainPanelToolbarsManager.Tools.AddRange(New ToolBase() {assetBoxContextMenu, genUniqueAssetIdTool})
        assetBoxContextMenu.Tools.AddTool(genUniqueAssetIdTool.Key)

        AssetLabel.Text = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " #:"

        ' The same menu, with its Ctrl+N caption, is attached to both the asset box and the status
        ' combo.
        MainPanelToolbarsManager.SetContextMenuUltra(AssetTextBox, assetBoxContextMenu.Key)
        MainPanelToolbarsManager.SetContextMenuUltra(StatusComboBox, assetBoxContextMenu.Key)

        lblMode.Font = New Font("Century Gothic", 18.0F, FontStyle.Bold)
        lblMode.Appearance.ForeColor = ZenneRixUiHelper.ThemeColors.DarkishBlue_v8

        ' Handlers added here are matched by RemoveHandler calls in CleanupResources, which must
        ' be kept in step when subscriptions change.
        AddHandler ReceiveSortControlPanel.RecipLocSelectionControl1.FocusNextControl, AddressOf RecipLocSelectionControl1_SelectNextControl
        AddHandler ReceiveSortControlPanel.ReceiveSortToolbarsManager.ToolClick, AddressOf ReceiveSortToolbarsManager_ToolClick
        AddHandler AdvRelProcessor.SetValueListAction, AddressOf AdvRelProcess_SetValueListAction
        AddHandler AdvRelProcessor.PerformManifestAction, AddressOf AdvRelProcess_PerformManifestAction
        AddHandler MainPanelDockManager.PaneDisplayed, AddressOf MainPanelDockManager_PaneDisplayed
        AddHandler MainPanelDockManager.PaneHidden, AddressOf MainPanelDockManager_PaneHidden

        ' The print tools are created before default layouts are captured, so the captured layout
        ' reflects the fully built panel.
        InitTools()
        ScreenLayoutHelper.CaptureDefaultLayouts()

        AddHandler CustomCarrierControl1.CustomCarrierAdded, AddressOf CustomCarrierControl_CustomCarrierAdded

        ' Layout resumes in reverse order of suspension, with the fill panel and the control
        ' forcing an immediate layout pass.
        MainPanelDockManager.ResumeLayout()
        MainPanel_Fill_Panel.ResumeLayout(True)
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Returns a new Appearance on every call, so callers can change it freely. New theme: pale red
    ''' flat fill, dark gray italic text and a black border. Otherwise: orange-red to orange
    ''' vertical gradient with bold black text. Both variants center the text.
    ''' </summary>
    Public Shared Function GetAssetScanTextBoxNullTextAppearance() As Infragistics.Win.Appearance
        Dim nullTextAppearance As New Infragistics.Win.Appearance()
        If ZenneRixUiHelper.UseNewTheme Then
            nullTextAppearance.BackColor = Color.FromArgb(247, 211, 209)
            nullTextAppearance.ForeColor = ZenneRixUiHelper.ThemeColors.Dark_Gray
            nullTextAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
            nullTextAppearance.TextHAlign = HAlign.Center
            nullTextAppearance.BorderColor = ZenneRixUiHelper.ThemeColors.Black
        Else
            nullTextAppearance.BackColor = Color.OrangeRed
            nullTextAppearance.BackColor2 = Color.Orange
            nullTextAppearance.BackGradientStyle = GradientStyle.Vertical
            nullTextAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            nullTextAppearance.ForeColor = Color.Black
            nullTextAppearance.TextHAlign = HAlign.Center
        End If
        Return nullTextAppearance
    End Function

#Region "Dock Control Initialization"

    ''' <summary>
    ''' The order matters. Event subscriptions are removed first. Floating panes are then gathered
    ''' into the first dock area, every pane is stripped and the dock areas cleared. Each hosted
    ''' control is detached from its pane before Dispose, and its field is set to Nothing so later
    ''' null checks skip it.
    ''' </summary>
    Private Sub CleanupResources()

        RemoveHandler ReceiveSortControlPanel.RecipLocSelectionControl1.FocusNextControl, AddressOf RecipLocSelectionControl1_SelectNextControl
        RemoveHandler AssetManifest.Current.SubmitProgressChanged, AddressOf AssetManifest_SubmitProgressChanged
        RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        RemoveHandler AssetManifest.Current.ListChanged, AddressOf AssetManifestCurrent_ListChanged
        RemoveHandler AssetManifest.Current.Flags.ListChanged, AddressOf AssetManifestFlags_ListChanged
        RemoveHandler AssetManifest.Current.AssetNotInToDoList, AddressOf AssetManifest_AssetNotInToDoList
        RemoveHandler AssetManifest.Current.BeforeAddAssetToManifest, AddressOf AssetManifest_BeforeAddAssetToManifest
        RemoveHandler AssetManifest.Current.AddingAssetToManifest, AddressOf AssetManifest_AddingAssetToManifest
        RemoveHandler AssetManifest.Current.AfterAddAssetToManifest, AddressOf AssetManifest_AfterAddAssetToManifest
        RemoveHandler AssetManifest.Current.BeforeSubmitManifest, AddressOf AssetManifest_BeforeSubmitManifest
        RemoveHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
        RemoveHandler AssetManifest.Current.ModeChanged, AddressOf AssetManifest_ModeChanged

        RemoveHandler MainPanelDockManager.PaneDisplayed, AddressOf MainPanelDockManager_PaneDisplayed
        RemoveHandler MainPanelDockManager.PaneHidden, AddressOf MainPanelDockManager_PaneHidden
        RemoveHandler IntraLayoutManager.DockControlInitialize, AddressOf IntraLayoutManager_DockControlInitialize
        RemoveHandler AdvRelProcessor.FocusFieldAction, AddressOf AdvRelProcessor_FocusFieldAction
        RemoveHandler AdvRelProcessor.SetValueListAction, AddressOf AdvRelProcess_SetValueListAction
        RemoveHandler AdvRelProcessor.PerformManifestAction, AddressOf AdvRelProcess_PerformManifestAction
        RemoveHandler ZenneRixData.GetClientSettings.SettingValueChanged, AddressOf ClientSettings_SettingValueChanged

        ' CustomCarrierControl1 may already be Nothing here, so its handler is only removed when
        ' it exists.
        If CustomCarrierControl1 IsNot Nothing Then
            RemoveHandler CustomCarrierControl1.CustomCarrierAdded, AddressOf CustomCarrierControl_CustomCarrierAdded
        End If

        ' Add any floating panes back to the dock area pane (otherwise they get lost after the dispose)
        For i = MainPanelDockManager.ControlPanes.Count - 1 To 0 Step -1
            Dim pane As DockableControlPane = MainPanelDockManager.ControlPanes(i)
            ' A pane with no DockAreaPane would not be reached by the removal pass over DockAreas
            ' below; if there is no dock area at all, it is left as is.
            If pane.DockAreaPane Is Nothing Then
                If MainPanelDockManager.DockAreas.Count > 0 Then
                    ' DockAreaPane derives from DockableGroupPane, so this cast of the first dock
                    ' area holds.
                    DirectCast(MainPanelDockManager.DockAreas(0), Infragistics.Win.UltraWinDock.DockableGroupPane).Panes.Add(pane)
                End If
            End If
        Next

        ' RemovePanes works down each dock area's tree before the areas themselves are cleared.
        For Each dockArea As DockAreaPane In MainPanelDockManager.DockAreas
            RemovePanes(dockArea)
        Next

        MainPanelDockManager.DockAreas.Clear()

        ' Setting the pane's Control to Nothing first keeps the pane from holding a disposed
        ' control.
        If assetFilesControl IsNot Nothing Then
            filesDockableControlPane.Control = Nothing
            assetFilesControl.Dispose()
            assetFilesControl = Nothing
        End If

        If _snapshotControl IsNot Nothing Then
            snapshotDockableControlPane.Control = Nothing
            _snapshotControl.Dispose()
            _snapshotControl = Nothing
        End If

        If ctlSigCapture IsNot Nothing Then
            sigCapDockableControlPane.Control = Nothing
            ctlSigCapture.Dispose()
            ctlSigCapture = Nothing
        End If

        If carrierBarChartControl IsNot Nothing Then
            carrierDockableControlPane.Control = Nothing
            carrierBarChartControl.Dispose()
            carrierBarChartControl = Nothing
        End If

        ' Each value in the item-variable collection is disposed, then the collection is emptied
        ' and released.
        If _hshItemVarControls IsNot Nothing Then
            For Each control In _hshItemVarControls
                control.Value.Dispose()
            Next
            _hshItemVarControls.Clear()
            _hshItemVarControls = Nothing
        End If

        If itemVarsControl IsNot Nothing Then
            itemVarsDockableControlPane.Control = Nothing
            itemVarsControl.Dispose()
            itemVarsControl = Nothing
        End If

        If ctlHistoryVars IsNot Nothing Then
            historyVarsDockableControlPane.Control = Nothing
            ctlHistoryVars.Dispose()
            ctlHistoryVars = Nothing
        End If

        If Flags IsNot Nothing Then
            flagsDockableControlPane.Control = Nothing
            Flags.Dispose()
            Flags = Nothing
        End If

        If AssetHistoryControlPanel IsNot Nothing Then
            scanHistoryDockableControlPane.Control = Nothing
            AssetHistoryControlPanel.Dispose()
            AssetHistoryControlPanel = Nothing
        End If


        ' The layout manager is cleared last, after the dock manager it was given has been
        ' emptied.
        IntraLayoutManager.Clear()

    End Sub

    ''' <summary>
    ''' Depth-first walk: nested group panes recurse, leaf panes go to RemovePane. Children are
    ''' visited from the last index down because RemovePane removes them from this same Panes
    ''' collection. For example, with three children, removing index 2 leaves indices 0 and 1
    ''' unchanged for the next steps. A group with no children falls through and is handled as a
    ''' single pane.
    ''' </summary>
    Private Shared Sub RemovePanes(pane As DockablePaneBase)
        If TypeOf pane Is DockableGroupPane AndAlso DirectCast(pane, DockableGroupPane).HasChildPanes Then
            Dim groupPane As DockableGroupPane = DirectCast(pane, DockableGroupPane)
            For i = groupPane.Panes.Count - 1 To 0 Step -1
                If TypeOf groupPane.Panes(i) Is DockableGroupPane Then
                    RemovePanes(groupPane.Panes(i))
                Else
                    RemovePane(groupPane.Panes(i))
                End If
            Next
            Return
        End If
        ' There should be only one pane with a control
        RemovePane(pane)
    End Sub

    ''' <summary>
    ''' A control pane loses its control and is dropped from the manager's ControlPanes. Any pane,
    ''' control or group, is then detached from its parent group if it has one.
    ''' </summary>
    Private Shared Sub RemovePane(pane As DockablePaneBase)
        If TypeOf pane Is DockableControlPane Then
            DirectCast(pane, DockableControlPane).Control = Nothing
            ' Remove the pane itself.  This does not seem to automatically close the window
            pane.Manager.ControlPanes.Remove(DirectCast(pane, DockableControlPane))
        End If

        If pane.Parent IsNot Nothing Then
            pane.Parent.Panes.Remove(pane)
        End If
    End Sub


    ''' <summary>
    ''' Builds the print popup menu with two button tools; as with the asset context menu, the tools
    ''' go into the manager first and are then added to the popup by key. The last-label caption is
    ''' the resource text directly joined to the profile asset name.
    ''' </summary>
    Private Sub InitTools()

        _printPreviousPopupMenu = New PopupMenuTool("PrintPreviousPopup")
        _printPreviousManifestTool = New ButtonTool("PrintPreviousManifest")
        _printPreviousManifestTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_previous_manifest")
        _printLastLabelTool = New ButtonTool("PrintLastLabel")
        _printLastLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_last") & ZenneRixData.GetProfileSettings.SpeedConsole.AssetName

        MainPanelToolbarsManager.Tools.AddRange(
                                     {_printPreviousPopupMenu,
                                     _printPreviousManifestTool,
                                     _printLastLabelTool})

        _printPreviousPopupMenu.Tools.AddTool(_printPreviousManifestTool.Key)
        _printPreviousPopupMenu.Tools.AddTool(_printLastLabelTool.Key)

    End Sub

    ''' <summary>
    ''' Linear scan over the control panes. A Tag that is not a ControlPaneDockInfo gives Nothing,
    ''' the null-conditional comparison then yields Nothing, and If treats that as False, so such
    ''' panes are skipped. Returns the first match, or Nothing when no pane is tagged for the
    ''' window.
    ''' </summary>
    Public Function GetControlPane(window As SpeedConsoleWindows) As DockableControlPane

        For Each pane As DockableControlPane In MainPanelDockManager.ControlPanes

            Dim dockInfo = TryCast(pane.Tag, ControlPaneDockInfo)

            If dockInfo?.Window = window Then
                Return pane
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Combines the flags of every tagged pane that sits in a dock area and is not closed. For
    ''' example, if the ItemVars pane is docked and open and the Flags pane is closed, the result is
    ''' None Or ItemVars, which is just ItemVars.
    ''' </summary>
    Public ReadOnly Property AvailableWindows As SpeedConsoleWindows
        Get
            Dim dockedWindows = SpeedConsoleWindows.None

            For Each pane As DockableControlPane In MainPanelDockManager.ControlPanes

                Dim dockInfo = TryCast(pane.Tag, ControlPaneDockInfo)

                If dockInfo IsNot Nothing Then
                    Dim win = dockInfo.Window
                    If pane.DockAreaPane IsNot Nothing AndAlso Not pane.Closed Then
                        dockedWindows = dockedWindows Or win
                    End If
                End If
            Next
            Return dockedWindows
        End Get
    End Property

    ''' <summary>
    ''' The Init routine for the requested window runs first so its pane exists before the lookup.
    ''' Windows not listed go straight to the lookup, and if no pane matches, ShowControlPane
    ''' receives Nothing and does nothing.
    ''' </summary>
    Public Sub OpenWindow(window As SpeedConsoleWindows, bPin As Boolean)
        Select Case window
            Case SpeedConsoleWindows.ItemVars
                InitItemVarsControl()
            Case SpeedConsoleWindows.HistoryVars
                InitHistoryVarsControl()
            Case SpeedConsoleWindows.Flags
                InitFlagsControl()
            Case SpeedConsoleWindows.Signature
                InitSigCaptureControl()
            Case SpeedConsoleWindows.Snapshot
                ' Make sure the web camera setting is enabled
                ZenneRixData.GetClientSettings.Misc.WebCameraEnabled = True
                InitSnapshotControl()
            Case SpeedConsoleWindows.Attachments
                InitAssetFilesControl()
            Case SpeedConsoleWindows.Carrier
                InitCarrierControl()
            Case SpeedConsoleWindows.ScanHistory
                InitScanHistoryControl()
            Case SpeedConsoleWindows.ToDos
                InitToDoControl()
        End Select
        ShowControlPane(GetControlPane(window), bPin)

    End Sub


    ''' <summary>
    ''' The Tag is read with DirectCast, which relies on the pane carrying a ControlPaneDockInfo;
    ''' panes returned by GetControlPane always do. A pane that has lost its dock area is put back
    ''' into the area named by its default location, left, right or bottom.
    ''' </summary>
    Public Sub ShowControlPane(pane As DockableControlPane, bPin As Boolean)
        Dim dockInfo = If(pane Is Nothing, Nothing, DirectCast(pane.Tag, ControlPaneDockInfo))

        If pane IsNot Nothing Then
            If pane.DockAreaPane Is Nothing Then
                ' The pane is not visible - check if it is closed
                Dim dockArea As DockAreaPane = Nothing
                Select Case dockInfo.DefaultDockLocation
                    Case DockedLocation.DockedLeft
                        dockArea = DockAreaLeft
                    Case DockedLocation.DockedRight
                        dockArea = DockAreaRight
                    Case DockedLocation.DockedBottom
                        dockArea = DockAreaBottom
                End Select
                If dockArea IsNot Nothing Then
                    CType(dockArea, DockableGroupPane).Panes.Add(pane)
                End If
            End If
            pane.Closed = False
            ' When the target area is hidden, the pane is pinned first so the area is shown, then
            ' set to the requested state. For example, with bPin False it goes True, then False,
            ' then flies in.
            If Not CType(pane.DockAreaPane, DockableGroupPane).IsVisible Then
                pane.Pinned = True
            End If
            pane.Pinned = bPin
            If Not bPin Then
                MainPanelDockManager.FlyIn(False)
            End If

            ' The snapshot control's visible flag is raised each time its pane is shown.
            If dockInfo.Window = SpeedConsoleWindows.Snapshot Then
                _snapshotControl.IsControlVisible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the pane and turns off the client setting for attachments, scan history, signature or
    ''' snapshot; other windows are only closed. If no pane is found, settings are left untouched.
    ''' </summary>
    Public Sub CloseWindow(window As SpeedConsoleWindows)
        Dim pane As DockableControlPane = GetControlPane(window)

        If pane IsNot Nothing Then
            pane.Closed = True

            Select Case window
                Case SpeedConsoleWindows.Attachments
                    ZenneRixData.GetClientSettings.Main.AssetAttachmentsEnabled = False
                Case SpeedConsoleWindows.ScanHistory
                    ZenneRixData.GetClientSettings.Main.ScanHistoryEnabled = False
                Case SpeedConsoleWindows.Signature
                    ZenneRixData.GetClientSettings.Misc.SignatureEnabled = False
                Case SpeedConsoleWindows.Snapshot
                    ZenneRixData.GetClientSettings.Misc.WebCameraEnabled = False
            End Select

        End If

    End Sub

    ''' <summary>
    ''' The layout manager asks for a pane by ID. Each case builds its control and hands back the
    ''' pane. For Snapshot, the pane is returned only when InitSnapshotControl reports True. IDs not
    ''' listed leave ControlPane unset.
    ''' </summary>
    Private Sub IntraLayoutManager_DockControlInitialize(e As DockControlInitArgs)

        Select Case e.ID
            Case IntraDockControlID.Signature
                InitSigCaptureControl()

                e.ControlPane = sigCapDockableControlPane

            Case IntraDockControlID.Snapshot
                If InitSnapshotControl() Then
                    e.ControlPane = snapshotDockableControlPane
                    _snapshotControl.IsControlVisible = True
                End If

            Case IntraDockControlID.Carriers
                InitCarrierControl()
                e.ControlPane = carrierDockableControlPane

            Case IntraDockControlID.ScanHistory
                InitScanHistoryControl()
                e.ControlPane = scanHistoryDockableControlPane

            Case IntraDockControlID.AssetFiles
                InitAssetFilesControl()
                e.ControlPane = filesDockableControlPane
            Case IntraDockControlID.Flags
                InitFlagsControl()
                e.ControlPane = flagsDockableControlPane
        End Select

    End Sub
#End Region

#Region "Pane Display"
    ''' <summary>
    ''' The key is compared case-insensitively, so a pane keyed "snapshot" also turns the snapshot
    ''' control's visible flag on.
    ''' </summary>
    Private Sub MainPanelDockManager_PaneDisplayed(sender As Object, e As PaneDisplayedEventArgs)
        If String.Equals(e.Pane.Key, "Snapshot", StringComparison.OrdinalIgnoreCase) Then
            _snapshotControl.IsControlVisible = True
        End If
    End Sub

#End Region

End Class
