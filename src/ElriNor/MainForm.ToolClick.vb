' Routes clicks from the main form's toolbar manager to actions: exit, preferences, about, reports
' and other dialogs, switching the manifest's processing mode, layout commands, and writes to the
' client settings. Fixed keys and tool keys are matched first. Any tool with no matching case goes
' to the Case Else branch, which decides by the tool's shared Tag or by a key prefix. Many
' settings writes go to the settings for AssetManifest.Current.Mode, so the same tool changes
' different settings in Receive, Sort or TaskList mode. The rest of the file holds helpers for
' sort-mode display, exit, preferences, teardown, the screen designer toggle and the save-layout
' prompt.
Option Strict On

Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.IntraLayoutManager
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Contracts
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports ElriNor.UI
Imports GalnoRel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub IntraToolbarManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles IntraToolbarManager.ToolClick
        ' When IgnoreToolClick is set, every click is dropped, including state-button toggles that
        ' would otherwise write settings.
        If IgnoreToolClick Then
            Exit Sub
        End If


        ' Case expressions are evaluated in order at run time and the first match wins, so if a
        ' tool field's Key equals an earlier literal, the earlier branch handles it.
        Select Case e.Tool.Key
            'toolbar tools
            Case "ExitMenuItem"
                mnuExitMenuItem()
            Case "IntraPreferencesMenuItem"
                mnuPrefMenuItem()
            Case "AboutMenuItem"
                Dim baseDir As String
                ' A trailing backslash is added so AboutIntra receives the executable's directory
                ' with a separator already on the end.
                baseDir = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + "\"
                Using about As New AboutIntra(baseDir)
                    about.StartPosition = FormStartPosition.CenterParent
                    about.ShowDialog()
                End Using
            Case "LockLayout"
                mnuLockLayout(sender, e)
            Case "GalnoRel"
                ' Form-level key preview is turned off while the GalnoRel editor is open. The
                ' print-label tools are rebuilt only when ShowGalnoRel returns True.
                KeyPreview = False
                If IntraRuntimeHelper.ShowGalnoRel(Me) Then
                    RefreshPrintLabelsTools()
                End If
                KeyPreview = True
            Case receiveButtonTool.Key
                ' Only the manifest mode is set here; the reaction is left to the ModeChanged
                ' event, whose AssetManifest_ModeChanged handler is detached in CleanupResources.
                AssetManifest.Current.Mode = DesktopClientProcessType.Receive
            Case sortButtonTool.Key
                AssetManifest.Current.Mode = DesktopClientProcessType.Sort
            Case toDoButtonTool.Key
                AssetManifest.Current.Mode = DesktopClientProcessType.TaskList
            Case singleSortButton.Key
                If (CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked) Then
                    Select Case AssetManifest.Current.Mode
                        Case DesktopClientProcessType.Sort
                            ZenneRixData.GetClientSettings().Sort.SortMode = SortMode.Single
                        Case DesktopClientProcessType.TaskList
                            ZenneRixData.GetClientSettings().ToDo.SortMode = SortMode.Single
                    End Select
                End If
            Case multiSortButton.Key
                If (CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked) Then
                    Select Case AssetManifest.Current.Mode
                        Case DesktopClientProcessType.Sort
                            ZenneRixData.GetClientSettings().Sort.SortMode = SortMode.Multi
                        Case DesktopClientProcessType.TaskList
                            ZenneRixData.GetClientSettings().ToDo.SortMode = SortMode.Multi
                    End Select
                End If
            Case printSortMenuTool.Key
                ' The stored flag follows the menu tool's Checked state, and then the sort
                ' label-printing UI is refreshed to match.
                ZenneRixData.GetClientSettings().Sort.PrintLabelEnabled = printSortMenuTool.Checked
                UpdateSortLabelPrintUi()
            Case printReceiveMenuTool.Key
                ZenneRixData.GetClientSettings().Receive.PrintLabelEnabled = printReceiveMenuTool.Checked
                UpdateReceiveLabelPrintingUi()
            Case generateManifestReportMenuTool.Key
                ' Settings are looked up per screen by the current mode. For example, in Sort mode
                ' this toggles the Sort screen's manifest report, and in TaskList mode the
                ' TaskList screen's report.
                ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportEnabled = generateManifestReportMenuTool.Checked
                UpdateReportPrintUi()
            Case "ToggleScreenDesigner"
                ToggleScreenDesigner()
            Case "SaveDockLayout"
                SaveDockLayout()
            Case _saveLayoutTool.Key
                DoSaveLayout()
            Case _saveLayoutAsFileTool.Key
                SaveLayoutToFile()
            ' Both the popup tool and the database tool run the same save routine.
            Case _saveLayoutsAsPopupTool.Key, _saveLayoutToDatabaseTool.Key
                DoSaveLayoutToDatabase()
            Case _resetLayoutTool.Key
                ResetLayout()
            Case _manageLayoutsTool.Key
                IntraRuntimeHelper.ShowManageScreenLayoutsDialog(Me)
            Case searchButtonTool.Key
                mnuSearchScreen()
            Case printRecipientLabels.Key
                ShowPrintRecipientLabelsScreen()
            Case "ManagementConsole"
                mnuManagementConsole()
            Case "SubmitButtonTool"
                IntraRuntimeHelper.SubmitManifest()
            Case "Clear All"
                IntraMainPanel.PerformClearAll()
            ' The case is matched with no action, so this key never reaches the Case Else branch.
            Case "AddFlagButtonTool"
            Case "AddRecipientFlagButtonTool"
                IntraRuntimeHelper.ShowAddRecipientAlertDialog(Me)
            Case "AddAssetFlagButtonTool"
                IntraRuntimeHelper.ShowAddAssetAlertDialog(Me)
            Case "Reports"
                Dim p = ZenneRixData.GetProfileSettings()
                ' Web reports open only when WebVersion is exactly 7 and UseWebReports is on. For
                ' example, with WebVersion 6 the reports dialog is shown even if UseWebReports is
                ' set.
                If p.System.WebVersion = 7 AndAlso p.SpeedConsole.UseWebReports Then
                    IntraRuntimeHelper.LaunchReportsWebSite()
                Else
                    IntraRuntimeHelper.ShowReportsDialog(Me)
                End If
            Case logOffTool.Key
                ' Log-off proceeds only if CheckForAssetsInManifest returns True for the "log out"
                ' action.
                If CheckForAssetsInManifest("log out") Then
                    ApplicationState.LogOff()
                End If
            ' These keys are consumed with no action, which keeps them out of the Case Else
            ' branch.
            Case "ScanID", "IDScanProps"
            Case "ZenneRixWebsite"
                IntraRuntimeHelper.LaunchWebSite()
                'Label Print Tools
            Case editReceiveLabel.Key
                ' LabelId is an Integer?, so .Value requires a label to be set for the Receive
                ' screen; on an empty value it throws InvalidOperationException.
                IntraRuntimeHelper.ShowGalnoRel(Me, ZenneRixData.GetClientSettings().Receive.LabelId.Value)
            Case editSortLabel.Key
                IntraRuntimeHelper.ShowGalnoRel(Me, ZenneRixData.GetClientSettings().Sort.LabelId.Value)
            Case editToDoLabel.Key
                IntraRuntimeHelper.ShowGalnoRel(Me, ZenneRixData.GetClientSettings().ToDo.LabelId.Value)
            Case _printPreviousLabelsPopupMenu.Key, _printPreviousManifestTool.Key
                IntraMainPanel.PrintPreviousManifest(AssetManifest.Current.Mode)
            Case _printLastLabelTool.Key
                IntraMainPanel.PrintLastManifestLabel(AssetManifest.Current.Mode)
            Case "SelectAllAssets"
                AssetManifest.Current.SelectAllAssets()
            Case toggleFullScreenModeTool.Key
                ToggleFullscreenMode()
            Case Else
                ' The Tag decides the route. A SpeedConsoleWindows value is checked first, then
                ' key prefixes in the order "Label.", "LP.", "ScreenLayout.",
                ' "ManifestReportTool." and "ManifestReportExportFormatTool.". A key that matches
                ' none of these does nothing.
                Dim cmdKey = TryCast(e.Tool.SharedProps, Infragistics.Shared.SubObjectBase).Tag
                ' Check if item is a Desktop Client Window (e.g. Label Print Window)
                If TypeOf cmdKey Is SpeedConsoleWindows Then
                    ' Without a main panel there is nowhere to open or close windows, so the click
                    ' is ignored.
                    If IntraMainPanel Is Nothing Then
                        Exit Sub
                    End If
                    Dim btn = DirectCast(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    ' Checked is read as the state after the click: checked opens the window and
                    ' unchecked closes it.
                    Dim newState = btn.Checked
                    Dim choice = CType(cmdKey, SpeedConsoleWindows)
                    If newState Then
                        IntraMainPanel.OpenWindow(choice, True)
                    Else
                        IntraMainPanel.CloseWindow(choice)
                    End If
                ElseIf e.Tool.Key.StartsWith("Label.", StringComparison.OrdinalIgnoreCase) Then
                    Dim labelId As Integer?

                    Dim btn = DirectCast(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    If btn.Checked Then
                        ' The Tag holds the label id. Checking a tool tagged 12 stores 12, and
                        ' unchecking it stores Nothing, which clears the label for that screen.
                        labelId = CInt(e.Tool.SharedProps.Tag)
                    Else
                        labelId = Nothing
                    End If

                    If printSortMenuTool.Tools.Exists(e.Tool.Key) Then
                        ZenneRixData.GetClientSettings.Sort.LabelId = labelId
                    ElseIf printReceiveMenuTool.Tools.Exists(e.Tool.Key) Then
                        ZenneRixData.GetClientSettings.Receive.LabelId = labelId
                    ElseIf printToDoMenuTool.Tools.Exists(e.Tool.Key) Then
                        ZenneRixData.GetClientSettings.ToDo.LabelId = labelId
                    End If
                ElseIf e.Tool.Key.StartsWith("LP.", StringComparison.OrdinalIgnoreCase) Then
                    ' The owning tool's key tells which printer list was clicked. The printer name
                    ' comes from the Tag and is written whether the button ends up checked or not.
                    Dim localParent = CType(e.Tool.Owner, Infragistics.Win.UltraWinToolbars.ToolBase).Key
                    If localParent = receiveLabelPrinters.Key Then
                        ZenneRixData.GetClientSettings().Receive.LabelPrinter = CStr(CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Tag)
                    ElseIf localParent = sortLabelPrinters.Key Then
                        ZenneRixData.GetClientSettings().Sort.LabelPrinter = CStr(CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Tag)
                    ElseIf localParent = toDoLabelPrinters.Key Then
                        ZenneRixData.GetClientSettings.ToDo.LabelPrinter = CStr(CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Tag)
                    End If
                ElseIf e.Tool.Key.StartsWith("ScreenLayout.", StringComparison.OrdinalIgnoreCase) Then
                    ' An untagged tool leaves layoutId as Nothing, which clears the default layout
                    ' for the current screen.
                    Dim layoutId As Integer? = Nothing
                    If e.Tool.SharedProps.Tag IsNot Nothing Then
                        layoutId = CInt(e.Tool.SharedProps.Tag)
                    End If
                    ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultScreenLayout = layoutId
                ElseIf e.Tool.Key.StartsWith("ManifestReportTool.", StringComparison.OrdinalIgnoreCase) Then
                    Dim reportId As Integer? = Nothing
                    If e.Tool.SharedProps.Tag IsNot Nothing Then
                        reportId = CInt(e.Tool.SharedProps.Tag)
                    End If
                    ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).AlternateManifestReportId = reportId
                ElseIf e.Tool.Key.StartsWith("ManifestReportExportFormatTool.") Then
                    ' Convert.ToInt32 returns 0 for a Nothing Tag. Unlike the other prefixes, this
                    ' prefix is matched with the default case-sensitive comparison.
                    ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportFormat = Convert.ToInt32(e.Tool.SharedProps.Tag)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Shows the mode in the status bar's "SortType" panel and checks exactly one of the two sort
    ''' buttons. A SortMode value other than Single or Multi leaves both untouched.
    ''' </summary>
    Private Sub SetSortMode(ByVal mode As SortMode)
        Select Case mode
            Case SortMode.Single
                IntraStatusBar.Panels("SortType").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("sort_type_single")
                Me.multiSortButton.Checked = False
                Me.singleSortButton.Checked = True
            Case SortMode.Multi
                IntraStatusBar.Panels("SortType").Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("sort_type_multi")
                Me.singleSortButton.Checked = False
                Me.multiSortButton.Checked = True
        End Select
    End Sub

    Private Sub mnuExitMenuItem()

        ' The application exits only when CheckForAssetsInManifest approves the "exit" action.
        If CheckForAssetsInManifest("exit") Then
            Application.Exit()
        End If
    End Sub

    Private Sub LogOff()

    End Sub

    Private Sub CleanupResources()
        ' The event handlers are detached from the current manifest before the panel and the
        ' manifest are disposed, so neither disposed object keeps receiving events.
        RemoveHandler AssetManifest.Current.ModeChanged, AddressOf AssetManifest_ModeChanged
        RemoveHandler AssetManifest.Current.ModeChangeError, AddressOf AssetManifest_ModeChangeError
        If IntraMainPanel IsNot Nothing Then
            ' The ManifestSubmitted handler is removed only when a panel exists, together with
            ' disposing that panel.
            RemoveHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
            IntraMainPanel.Dispose()
            IntraMainPanel = Nothing
        End If
        ' The current manifest is disposed last, after every handler on it has been removed.
        AssetManifest.DisposeCurrentManifest()
    End Sub

    Private Sub mnuPrefMenuItem()

        ' Users without the preferences access function get no dialog and no change.
        If Elvetix.Contracts.Security.ZenneRixUserPrincipal.Current.IsInRole(Elvetix.Contracts.Security.ZenneRixAccessFunctions.PREFMENU_ACCESS) Then
            ' The signature tablet is disabled while the options dialog is open and re-enabled
            ' after it closes, whatever the dialog result.
            IntraMainPanel.SignatureTabletEnabled = False
            Using optDialog As New IntraOptionDialog(IntraOptionDialog.NodeSelectType.None, Nothing)
                ZenneRixUiHelper.ApplyControlTheme(optDialog)

                ' The large-icon flags applied after OK are read from this settings object.
                Dim presets As ClientSettings = ZenneRixData.GetClientSettings()

                If optDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Change Font
                    Me.Font = GlobalLibrary.UserFont
                    ' The toolbar font size is matched to the new user font so the toolbar tools
                    ' scale with the rest of the form.
                    Me.IntraToolbarManager.ToolbarSettings.ToolAppearance.FontData.SizeInPoints = GlobalLibrary.UserFont.SizeInPoints

                    Me.IntraToolbarManager.UseLargeImagesOnToolbar = presets.Main.LargeIconToolbarEnabled
                    Me.IntraToolbarManager.UseLargeImagesOnMenu = presets.Main.LargeIconMenuEnabled
                    Me.Refresh()

                    ' After OK, the panel controls are reinitialized and the cached printer labels
                    ' are cleared.
                    IntraMainPanel.ReinitializeControls()
                    GalnoRel.LabelPrinter.ClearLabels()
                End If
                IntraMainPanel.SignatureTabletEnabled = True
            End Using
        End If
    End Sub

    Private Sub ToggleScreenDesigner()
        ' The wait cursor is reset in the Finally block, whether the toggle succeeds or fails.
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The current lock state picks the direction. When locked, the designer style library
            ' is loaded before the layout is unlocked. When unlocked, the user is asked whether to
            ' keep changes, and then the layout is locked.
            If Not Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.IsLayoutUnlocked Then
                ZenneRixUiHelper.LoadScreenDesignerModeStyleLibrary()

                Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.UnlockLayout()

                Dim toggleDesignerTool As Infragistics.Win.UltraWinToolbars.ToolBase = Me.IntraToolbarManager.Tools("ToggleScreenDesigner")

                toggleDesignerTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("stop_screen_designer")
                toggleDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.StopScreenDesigner_Large

                ' The screen designer tool is shown only while the layout is unlocked and is
                ' hidden again before locking.
                Me.intraScreensToolbar.Tools.Item(Me.screenDesignerTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True

                UpdateToolbarEnabledState()
            Else
                Dim msg As String = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_layout_keep_changes")
                Dim keepChanges As Boolean = False
                ' Yes is the default button. Answering Yes passes keepChanges = True to
                ' LockLayout, and No passes False.
                If MessageBox.Show(msg, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_caption_keep_changes"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    keepChanges = True
                End If

                Me.intraScreensToolbar.Tools.Item(Me.screenDesignerTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.False

                Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.LockLayout(keepChanges)

                Dim toggleDesignerTool As Infragistics.Win.UltraWinToolbars.ToolBase = Me.IntraToolbarManager.Tools("ToggleScreenDesigner")
                toggleDesignerTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("start_screen_designer")
                toggleDesignerTool.SharedProps.AppearancesLarge.Appearance.Image = SharedResourceHelper.StartScreenDesigner_Large
                ' The toolbar enabled states are refreshed on both paths after the lock state
                ' changes.
                UpdateToolbarEnabledState()

                ' With theming on, the user's style library is reloaded; otherwise the app style
                ' is reset to the default.
                If ZenneRixUiHelper.UseTheme Then
                    ' Set the theme back to what the user picked
                    ZenneRixUiHelper.LoadDefaultDesktopClientStyleLibrary()
                Else
                    ' Reset the theme to the default Glimmer theme
                    Infragistics.Win.AppStyling.StyleManager.Reset()
                End If
            End If
        Catch ex As System.Exception
            ' Any failure in either direction is shown to the user through LoggingHandler rather
            ' than thrown to the toolbar event.
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to toggle the Screen Designer Mode.")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prompt the user to save the screen layout with a name and description
    ''' </summary>
    Private Function PromptSaveLayout(layout As IntraLayout) As Boolean
        ' The dialog is filled from the layout and from the screen name of the current mode. The
        ' function returns True only when the user presses OK, in which case the edited name and
        ' description are copied back into the layout.
        Using slDlg As New SaveScreenLayoutDialog
            slDlg.StartPosition = FormStartPosition.CenterScreen
            ZenneRixUiHelper.ApplyControlTheme(slDlg)

            slDlg.ScreenLayoutImage = layout.LayoutImage
            slDlg.ScreenName = [ZenneRixData].GetClientSettingsPerScreen(AssetManifest.Current.Mode).ScreenName
            slDlg.ScreenLayoutName = layout.Name
            slDlg.ScreenLayoutDescription = layout.Description

            If slDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                layout.Name = slDlg.ScreenLayoutName
                layout.Description = slDlg.ScreenLayoutDescription
                ' On both the OK and cancel paths, the layout image is detached from the dialog
                ' before Using disposes it.
                slDlg.ScreenLayoutImage = Nothing

                Return True
            End If
            slDlg.ScreenLayoutImage = Nothing
        End Using
        Return False
    End Function

End Class
