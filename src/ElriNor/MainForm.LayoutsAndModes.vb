#Region " Imports "

Imports System.Data.SqlClient
Imports TalriTia.Core
Imports TalriTia.Core.IO
Imports TalriTia.Windows
Imports TalriTia.Windows.Drawing
Imports TalriTia.Windows.Forms
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Win.UI.IntraLayoutManager
Imports ElriNor.Core
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports ElriNor.DataModels
Imports ElriNor.UI
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Win.UI
Imports TalriTia.Win32
Imports Elvetix.Wcf.Client
Imports ElriNor.DataModels.Package.Cargo
Imports Elvetix.Core
Imports Elvetix.Core.Configuration
Imports Elvetix.Core.Vars
Imports Elvetix.Contracts.Data
Imports Infragistics.Win
Imports Intra.Resources.Core
Imports Elvetix.Contracts.Data.Container
Imports Elvetix.Contracts.License
Imports System.Deployment.Application
Imports TalriTia.Windows.Deployment
Imports Microsoft.Win32

#End Region

Partial Public Class MainForm
    Inherits Form

#Region " Member Variables "

#End Region

#Region " Helper Methods "

#Region " Layout Save/Capture Methods "

    ''' <summary> Saves the current layout and returns the ID of this layout in the database. </summary>
    Private Function SaveLayoutToDatabase() As Integer
        ' -1 marks a cancelled or failed save. DoSaveLayoutToDatabase treats any ID that is not
        ' above 0 as failure, so a returned 0 also counts as not saved.
        Dim layoutId As Integer = -1

        Dim layout = PromptCaptureLayout(True)
        If layout Is Nothing Then
            Return layoutId
        End If

        Dim save = PromptSaveLayout(layout)
        If save Then
            Try
                ' No existing layout ID is passed here, unlike the overwrite in DoSaveLayout. The
                ' returned ID is what callers store as the screen default.
                layoutId = ZenneRixData.AddScreenLayout(Nothing, layout, layout.Type)
            Catch ex As Exception
                LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to save the screen layout.")
                ' After an error, layoutId stays -1 so the caller sees a failed save.
                Exit Try
            End Try
        ElseIf layout.LayoutImage IsNot Nothing Then
            layout.LayoutImage.Dispose()
        End If
        Return layoutId
    End Function

    ''' <summary> Overwrites the current layout in the database and returns true if success. </summary>
    Private Function DoSaveLayout() As Boolean
        'layout has the same name, just capture the layout and save to db using same name
        If ScreenLayoutHelper.IsActiveLayoutDefault Then
            ' The default layout is never overwritten in place. Saving it stores a layout through
            ' SaveLayoutToDatabase and makes that the current screen's default.
            Return DoSaveLayoutToDatabase()
        End If

        Dim layout = PromptCaptureLayout(True)
        If layout Is Nothing Then
            Return False
        End If
        Try
            ' A non-default active layout is expected to have an ID. If it is Nothing, .Value
            ' throws, the Catch reports it and the method returns False.
            Dim activeScreenLayoutId = ScreenLayoutHelper.GetActiveScreenLayoutId()
            ' The overwrite keeps the stored record's name, not whatever name the capture
            ' produced.
            layout.Name = ZenneRixData.GetScreenLayoutName(activeScreenLayoutId.Value)
            ZenneRixData.AddScreenLayout(activeScreenLayoutId, layout, layout.Type)
            Return True
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to update your layout")
        End Try
        Return False
    End Function

    ''' <summary> Saves as the user's default screen layout to the database. Returns true if success. </summary>
    Private Function DoSaveLayoutToDatabase() As Boolean
        Dim layoutId = SaveLayoutToDatabase()
        If layoutId > 0 Then
            ' This only changes the default for the current mode's screen. Other screens keep
            ' their own default layout.
            ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultScreenLayout = layoutId
            UpdateScreenLayoutSelectionToolView()
            Return True
        End If
        Return False
    End Function

    ''' <summary> Saves the current layout to an external file and returns the path to that file. </summary>
    Private Function SaveLayoutToFile() As String
        Dim sLayout As String = CaptureLayoutAsXml(True)

        ' Nothing here means the capture dialog or the save prompt was cancelled, so no file
        ' dialog is shown.
        If String.IsNullOrEmpty(sLayout) Then
            Return Nothing
        End If

        Dim sPathToLayout As String = Nothing
        Using sfd = New SaveFileDialog
            sfd.Filter = "Intra Layout File|*.ilx"
            If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sPathToLayout = sfd.FileName
                ' WriteAllText replaces an existing file and writes UTF-8. SaveFileDialog asks
                ' before overwriting by default.
                System.IO.File.WriteAllText(sPathToLayout, sLayout)
            End If
        End Using
        Return sPathToLayout
    End Function

    ''' <summary> Captures the current layout as XML and returns it. </summary>
    Private Function CaptureLayoutAsXml(bCaptureLayoutImage As Boolean) As String
        Dim layout As IntraLayout = PromptCaptureLayout(bCaptureLayoutImage)

        If layout IsNot Nothing Then

            ' The writer reports UTF-8 as its encoding, so the text matches the UTF-8 that
            ' File.WriteAllText writes.
            Dim writer = New StringWriterWithEncoding(System.Text.Encoding.UTF8)
            Dim xmlWriter = New IntraLayoutXmlWriter(writer)
            Dim layoutType = ScreenLayoutHelper.ConvertToLayoutType(AssetManifest.Current.Mode)

            'Set the name of the layout if the current layout is modified and we save it.
            Dim scrId As Integer? = ScreenLayoutHelper.GetActiveScreenLayoutId()
            ' The active layout's name and description are copied before PromptSaveLayout runs, so
            ' it receives them rather than blank values.
            If scrId IsNot Nothing Then
                Dim activeBaseLayout As IntraLayout = ZenneRixData.GetScreenLayout(scrId.Value)
                If activeBaseLayout IsNot Nothing Then
                    layout.Name = activeBaseLayout.Name
                    layout.Description = activeBaseLayout.Description
                End If
            End If

            Dim save As Boolean = PromptSaveLayout(layout)
            If save Then
                ' The XML writer is disposed before the text is read, so anything it still buffers
                ' reaches the string writer. A StringWriter still returns its text after Close.
                xmlWriter.WriteLayout(layout, layoutType, Nothing)
                xmlWriter.Dispose()
                writer.Flush()
                writer.Close()
                Return writer.ToString()
            ElseIf layout.LayoutImage IsNot Nothing Then
                layout.LayoutImage.Dispose()
            End If
        End If
        Return Nothing
    End Function

    ''' <summary> Captures the current layout and returns it. </summary>
    Private Function PromptCaptureLayout(bCaptureLayoutImage As Boolean) As IntraLayout
        Dim settings As LayoutCaptureSettings = Nothing

        'try to get the old settings for the current layout if we have it (mimic how it was saved last time)
        Dim scrId As Integer? = ScreenLayoutHelper.GetActiveScreenLayoutId()
        ' The existence check keeps a stale active ID from being loaded. When it fails, settings
        ' stays Nothing and the dialog opens with only what the current screen offers.
        If scrId IsNot Nothing AndAlso ZenneRixData.DoesScreenLayoutExist(CInt(scrId)) Then
            Dim currentLayout As IntraLayout = ZenneRixData.GetScreenLayout(CInt(scrId))
            If currentLayout IsNot Nothing Then
                Dim allCaptures As LayoutCaptureSettings = GetAvailableLayoutCaptureSettings()
                settings = currentLayout.GetCapturedSettings()
                settings = settings.Merge(allCaptures)
            End If
        End If

        Dim layoutImage As Image = Nothing
        If bCaptureLayoutImage Then
            ' The image is taken before the settings dialog opens, so it shows the panel as the
            ' user left it.
            Dim i As Image = DrawingUtils.CaptureWindowImage(Me.IntraMainPanel.Handle)
            ' Scaling is proportional to 640, so a 1920×1080 capture becomes 640×360.
            Dim scaledImage As Image = ImageHelper.ScaleImageProportionately(i, 640, False)
            ' The scaler can hand back the same instance. Disposing it in that case would destroy
            ' the image kept below, so only a distinct original is disposed.
            If Not Object.ReferenceEquals(i, scaledImage) Then
                i.Dispose()
            End If
            layoutImage = scaledImage
        End If

        Dim captureSettings = ShowGetLayoutCaptureSettingsDialog(settings)

        If captureSettings Is Nothing Then
            ' On cancel, the captured image is disposed here because nothing else holds it.
            If layoutImage IsNot Nothing Then
                layoutImage.Dispose()
                layoutImage = Nothing
            End If
            Return Nothing
        End If

        Dim layout = IntraLayoutManager.CaptureLayout(captureSettings)
        ' The type always follows the current mode, whatever the capture settings contained.
        layout.Type = ScreenLayoutHelper.ConvertToLayoutType(AssetManifest.Current.Mode)

        If layoutImage IsNot Nothing Then
            layout.LayoutImage = layoutImage
        End If

        Return layout
    End Function

    ''' <summary> Returns the available layout capture settings for the current screen. </summary>
    Public Function GetAvailableLayoutCaptureSettings() As LayoutCaptureSettings
        Return GetAvailableLayoutCaptureSettings(ScreenLayoutHelper.ConvertToLayoutType(AssetManifest.Current.Mode))
    End Function

    ''' <inheritdoc cref="GetAvailableLayoutCaptureSettings()" />
    Public Function GetAvailableLayoutCaptureSettings(type As LayoutType) As LayoutCaptureSettings
        Dim settings As LayoutCaptureSettings = IntraLayoutManager.GetAllCaptureSettings()
        settings.Clear()

        'always load the base layout settings
        If type = LayoutType.Base Then
            settings.GridSettings.Remove(GridID.Toolbar)
            settings.TabSettings.Remove(TabControlID.MainPanel)
            settings.SplitterSettings.Remove(SplitterControlID.MainPanel)
        End If

        ' The receive-verify grid is offered only when the main panel has the receive dock panel
        ' available. The And test requires every bit of that flag.
        If (Me.IntraMainPanel.AvailableWindows And AvailableWindowOptions.ReceiveDockPanel) <> AvailableWindowOptions.ReceiveDockPanel Then
            settings.GridSettings.Remove(GridID.ReceiveVerify)
        End If

        Return settings
    End Function

    ''' <summary>
    ''' Shows the dialog that allows the user to select what settings to capture in a captured layout.  If the user selects a valid set of
    ''' settings to use and presses OK, this will return the LayoutCaptureSettings object specified by the user.  If the dialog was canceled
    ''' instead, then this will return Nothing.
    ''' </summary>
    ''' <param name="initialCaptureSettings">Optional argument.  If set, this will be what is selected initially in the dialog box.</param>
    Private Function ShowGetLayoutCaptureSettingsDialog(initialCaptureSettings As LayoutCaptureSettings) As LayoutCaptureSettings
        Try
            Using d = New SelectLayoutSettingsDialog
                d.StartPosition = FormStartPosition.CenterParent
                ZenneRixUiHelper.ApplyControlTheme(d)

                'show screens that are only found in the current manifest screen
                Dim currentSettings As LayoutCaptureSettings = GetAvailableLayoutCaptureSettings()
                ' The previous selection is what the dialog opens with, combined with what the
                ' current screen offers.
                If initialCaptureSettings IsNot Nothing Then
                    initialCaptureSettings.Merge(currentSettings)
                    currentSettings = initialCaptureSettings
                End If
                d.CaptureSettings = currentSettings

                If d.ShowDialog() = DialogResult.OK Then
                    currentSettings = d.CaptureSettings
                    Return currentSettings
                End If
            End Using
        Catch ex As Exception
            ' Any failure, including in the dialog itself, is reported and ends as Nothing, the
            ' same result as Cancel.
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to save the screen layout.")
            Exit Try
        End Try

        Return Nothing
    End Function

    ''' <summary> Displays the SaveFileDlg for the dock layout. </summary>
    Private Sub SaveDockLayout()
        'init dlg options
        Dim sFile As String
        ' The suggested file name follows the mode, e.g. Sort gives "SortDockLayout.idl". For None
        ' or any other mode no dialog is shown.
        Select Case AssetManifest.Current.Mode
            Case DesktopClientProcessType.Receive
                sFile = "ReceiveVerify"
            Case DesktopClientProcessType.Sort
                sFile = "Sort"
            Case DesktopClientProcessType.ToDos
                sFile = "ToDo"
            Case Else
                Exit Sub
        End Select
        sFile += "DockLayout.idl"

        'init SaveFileDlg
        Using sfd = New SaveFileDialog()
            'set options
            sfd.Filter = "Intra Dock Layout File|*.idl"
            sfd.FileName = sFile

            'display dlg and save file if user selects valid file name / path
            If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                IntraMainPanel.SaveDockLayout(sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub mnuLockLayout(sender As Object, e As ToolClickEventArgs)
    End Sub

#End Region

    Private Sub AssetManifest_ManifestSubmitted(ByVal sender As Object, ByVal e As EventArgs)
        UpdateReprintTools()
    End Sub

    ''' <summary> Updates all of the reprint tools. </summary>
    Private Sub UpdateReprintTools()
        Dim prevAssets = AssetManifest.Current.GetPreviousManifest(AssetManifest.Current.Mode)
        ' Reprinting is enabled only when the current mode has a previous manifest with entries.
        _printPreviousLabelsPopupMenu.SharedProps.Enabled = prevAssets.Length > 0
    End Sub

    Private Sub UpdateSortLabelPrintUi()
        printSortMenuTool.Checked = ZenneRixData.GetClientSettings().Sort.PrintLabelEnabled
    End Sub

    Private Sub UpdateReceiveLabelPrintingUi()
        printReceiveMenuTool.Checked = ZenneRixData.GetClientSettings().Receive.PrintLabelEnabled
    End Sub

    Private Sub UpdateReportPrintUi()
        Dim mode = AssetManifest.Current.Mode
        ' None has no per-screen settings, so the report tool keeps its state.
        If mode = DesktopClientProcessType.None Then Return
        generateManifestReportMenuTool.Checked =
             ZenneRixData.GetClientSettingsPerScreen(mode).ManifestReportEnabled
    End Sub

#Region " Toolbar Methods "

    Private Sub mnuSearchScreen()
        IntraRuntimeHelper.ShowSearchDialog(Me)
    End Sub

    Private Sub ShowPrintRecipientLabelsScreen()
        Dim d As New RecipientLocationSelectorForm
        d.AllowPrinting = True
        d.StartPosition = FormStartPosition.CenterParent
        ZenneRixUiHelper.ApplyControlTheme(d)
        d.Text = ResourceValuesContext.Instance.GetString("print_recipient_labels")
        d.Show()
    End Sub

    ''' <summary> Launches the management console application. </summary>
    Private Sub mnuManagementConsole()
        'check to see if the app is a ClickOnce deployment
        If ApplicationDeployment.IsNetworkDeployed Then
            ' ClickOnce installs locate the console by URI. An empty value ends here with a
            ' message.
            Dim sUrl As String = ZenneRixData.GetManagementConsoleClickOnceUri()
            If String.IsNullOrEmpty(sUrl) Then
                MessageBox.Show("Could not find the location of the Management Console ClickOnce host.", "Management Console ClickOnce Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ClickOnceHelper.LaunchApplication(sUrl)
        Else
            Dim mgmtConsoleLocation As String
            'try to find the exe in the registry
            Try
                ' This reads the machine-wide key read-only. A missing key or value makes the
                ' chain throw, which lands in the Catch.
                mgmtConsoleLocation = _
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\GarteTec\ZenneRix Management Console", False).GetValue( _
                    "Location").ToString()
                System.Diagnostics.Process.Start(mgmtConsoleLocation)
            Catch ex As Exception
                LoggingHandler.HandleError(ex)
                MessageBox.Show("Cannot Start ZenneRix Management Console. Check to see if it is installed and try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The screen designer check comes first. Even after the user accepts losing designer changes,
    ''' a non-empty manifest can still cancel the close below.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        'if the screen designer is unlocked ask the user if they want to exit the app before cleaning up
        If IntraLayoutManager.IsLayoutUnlocked Then
            If MessageBox.Show("You are currently in the Screen Designer.  Are you sure you want to exit the application and lose your changes?", "Screen Designer", MessageBoxButtons.YesNo) = DialogResult.No Then
                e.Cancel = True
                Return
            End If

            'cleanup
            Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.LockLayout(False)
            e.Cancel = False
        End If

        ' True means the manifest was empty or the user agreed to discard it, which has already
        ' been cleared. ApplicationExiting runs only when the close goes ahead.
        If CheckForAssetsInManifest("exit") Then
            e.Cancel = False
            ApplicationExiting()
        Else
            e.Cancel = True
        End If
    End Sub

    Public Sub ResetLayout()
        Dim updated As Boolean = False
        ' updated is set by ResetLayout. Dock panes are re-shown only when it reports a change.
        ScreenLayoutHelper.ResetLayout(updated)
        If updated Then
            IntraMainPanel.ShowEnabledDockPanes()
        End If
    End Sub

    ''' <summary>
    ''' operation is inserted into the discard question, e.g. "exit". Answering No leaves the
    ''' manifest untouched and returns False.
    ''' </summary>
    Private Function CheckForAssetsInManifest(operation As String) As Boolean
        If AssetManifest.Current.Count > 0 Then
            If System.Windows.Forms.MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_assets_discard", CObj(operation)), "Question", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                AssetManifest.Current.Clear()
                Return True
            End If
            Return False
        End If
        Return True
    End Function

#End Region

#Region " Quick Print Methods "

    Private Sub PreLoad()
        MainForm_Fill_Panel.AutoScroll = False
        Dim clientSettings As Settings.ClientSettings = ZenneRixData.GetClientSettings()

        'init the components on the form that need loading
        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_loading_main") + "...")
        ' The main panel is added before anything reads IntraMainPanel, such as the toolbar state
        ' and layout capture settings.
        AddMainPanel()

        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_init_print_services") + "...")

        AssetManifest.Current.ToDos.Enabled = clientSettings.ToDo.Enabled
        Dim defaultScreen As String = clientSettings.Main.DefaultScreen

        'update security access
        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_init_security_settings") + "...")
        UpdateToolbarEnabledState()

        ' demo version stuff
        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_init_client_config") + "...")
        IntraStatusBar.Panels("Station").Text = ResourceValuesContext.Instance.GetString("client") + ":  " + System.Environment.MachineName
        IntraStatusBar.Panels("Profile").Text = ResourceValuesContext.Instance.GetString("profile") + ":  " + Main.ProfileName

        'give profile icon a gradient color
        Dim profileStatusBarPanel As UltraStatusPanel
        If Main.Profile IsNot Nothing Then
            IntraStatusBar.Panels("Profile").Appearance.ImageVAlign = VAlign.Middle
            IntraStatusBar.Panels("Profile").Appearance.ImageHAlign = HAlign.Right
            Dim textColor As Color
            If ZenneRixUiHelper.UseTheme Then
                textColor = Color.WhiteSmoke
            Else
                textColor = SystemColors.MenuText
            End If
            IntraStatusBar.Panels("Profile").Appearance.Image = SharedResourceHelper.GetSmallProfileImage(Main.Profile.ProfileInfo.Color, textColor)
        End If
        IntraStatusBar.Panels("User").Text = ResourceValuesContext.Instance.GetString("user") + ":  " + ZenneRixUserPrincipal.Current.Identity.Name
        'show license info, if there is any
        profileStatusBarPanel = IntraStatusBar.Panels("License")
        ' The licence panel is shown in dark red only for evaluation licences. Otherwise its
        ' appearance is reset and it is hidden.
        If ZenneRixData.GetLicenseInfo().IsEvaluationLicense Then
            'show status bar informing user about the evaluation license
            profileStatusBarPanel.Visible = True
            profileStatusBarPanel.Appearance.BackColor = ZenneRixUiHelper.ThemeColors.Dark_Red
        Else
            profileStatusBarPanel.Visible = False
            profileStatusBarPanel.Appearance.Reset()
        End If

        'show the sort label print toolbar button state based on user's print preference
        UpdateSortLabelPrintUi()

        'show the receive label print toolbar button state based on user's print preference
        UpdateReceiveLabelPrintingUi()

        'show the report print toolbar button state based on user's print preference
        UpdateReportPrintUi()

        CheckLicenseRoles()

        'hook up events that must be called when mode is changed so UI can update
        AddHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
        AddHandler AssetManifest.Current.ModeChanged, AddressOf AssetManifest_ModeChanged
        AddHandler AssetManifest.Current.ModeChangeError, AddressOf AssetManifest_ModeChangeError

        'Update sort ui when default sort mode changes in client settings.
        AddHandler ElriNor.Core.ZenneRixData.GetClientSettings.SettingValueChanged, _
            AddressOf ClientSettings_ValueChanged

        ' An unrecognised DefaultScreen value leaves Receive. The role fallback is one step only:
        ' a user without the Receive role gets Sort without the Sort role being checked, and To-Do
        ' has no role check.
        Dim newMode As DesktopClientProcessType = DesktopClientProcessType.Receive
        Select Case defaultScreen
            Case "Receive"
                newMode = DesktopClientProcessType.Receive
                If Not ZenneRixUserPrincipal.Current().IsInRole(ZenneRixAccessFunctions.ReceiveVerifyScreen) Then
                    newMode = DesktopClientProcessType.Sort
                End If
            Case "Sort"
                newMode = DesktopClientProcessType.Sort
                If Not ZenneRixUserPrincipal.Current().IsInRole(ZenneRixAccessFunctions.SortScreen) Then
                    newMode = DesktopClientProcessType.Receive
                End If
            Case "To-Do"
                newMode = DesktopClientProcessType.ToDos
        End Select
        AssetManifest.Current.Mode = newMode

        'Fire any necessary event handlers for Professional-only functionality
        'Admin item no longer applies on version
        InitializeProOrEnterprise()

        'init the layout
        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_init_layout") + "...")
        IntraStatusBar.Panels("SortType").Text = ResourceValuesContext.Instance.GetString("receive_verify")

        Main.UpdateSplashStatusText(ResourceValuesContext.Instance.GetString("splash_launching_app"))
        If AssetManifest.Current.Mode = DesktopClientProcessType.ToDos Then
            SetSortMode(ZenneRixData.GetClientSettings().ToDo.SortMode)
        Else
            SetSortMode(ZenneRixData.GetClientSettings().Sort.SortMode)
        End If

        ' The form is maximised and shown before the splash closes, so there is no moment with
        ' neither on screen.
        Me.WindowState = FormWindowState.Maximized
        Me.Visible = True
        Main.CloseSplashScreen()
        Me.Refresh()
    End Sub

    Private Sub ClientSettings_ValueChanged(ByVal sender As Object, ByVal key As IntraField(Of Settings.ClientSettingsKey))
        Select Case key.Field
            Case Settings.ClientSettingsKey.DefaultSortMode
                If AssetManifest.Current.Mode <> DesktopClientProcessType.ToDos Then
                    SetSortMode(ZenneRixData.GetClientSettings().Sort.SortMode)
                End If
            Case Settings.ClientSettingsKey.ToDoSortMode
                If AssetManifest.Current.Mode = DesktopClientProcessType.ToDos Then
                    SetSortMode(ZenneRixData.GetClientSettings().ToDo.SortMode)
                End If
            Case Settings.ClientSettingsKey.ReceiveDefaultScreenLayout, _
                Settings.ClientSettingsKey.SortDefaultScreenLayout, _
                Settings.ClientSettingsKey.ToDoDefaultScreenLayout
                ' A changed default layout is reloaded only when it belongs to the screen now
                ' shown. With no matching mode, every such change reloads.
                Dim doLoad As Boolean = False
                Select Case AssetManifest.Current.Mode
                    Case DesktopClientProcessType.Receive
                        doLoad = key.Field = Settings.ClientSettingsKey.ReceiveDefaultScreenLayout
                    Case DesktopClientProcessType.Sort
                        doLoad = key.Field = Settings.ClientSettingsKey.SortDefaultScreenLayout
                    Case DesktopClientProcessType.ToDos
                        doLoad = key.Field = Settings.ClientSettingsKey.ToDoDefaultScreenLayout
                    Case Else
                        doLoad = True
                End Select
                If doLoad Then
                    Me.LoadActiveBaseLayout()
                    UpdateScreenLayoutSelectionToolView()
                End If
            Case Settings.ClientSettingsKey.FullScreenModeEnabled
                FullScreenMode.SetFullScreenMode(Me, ZenneRixData.GetClientSettings().Main.FullScreenModeEnabled)
        End Select
    End Sub

    Private Sub LoadActiveBaseLayout()
        Dim doLoadDefault = False
        IntraLayoutManager.ApplyLayout(ScreenLayoutHelper.GetActiveBaseLayoutWithDefault(doLoadDefault))
    End Sub

    Private Sub UpdateAssetModeButtonState()
        Select Case AssetManifest.Current.Mode
            Case DesktopClientProcessType.Receive
                receiveButtonTool.Checked = True
            Case DesktopClientProcessType.Sort
                sortButtonTool.Checked = True
            Case DesktopClientProcessType.ToDos
                toDoButtonTool.Checked = True
        End Select
    End Sub

    Private Sub UpdateFormCaption()
        Dim sCurrentScreen As String = ResourceValuesContext.Instance.GetString("unknown")

        ' With mode None the caption ends in the "unknown" text. With a caption of "Client" and
        ' screen name "Sort", the title is "Client - Sort", plus " (EVALUATION LICENSE)" for
        ' evaluation licences.
        If AssetManifest.Current.Mode <> DesktopClientProcessType.None Then
            sCurrentScreen = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ScreenName
        End If

        Me.Text = sFormCaption + " - " + sCurrentScreen

        'Show evaluation text in title if the license is an evaluation license.
        If ZenneRixData.GetLicenseInfo().IsEvaluationLicense Then
            Me.Text += " (EVALUATION LICENSE)"
        End If
    End Sub

    Private Sub AssetManifest_ModeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim screenName As String = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ScreenName

        Select Case AssetManifest.Current.Mode
            Case DesktopClientProcessType.Receive
                toDosWindowTool.SharedProps.Visible = False
                IntraStatusBar.Panels("SortType").Text = screenName
            Case DesktopClientProcessType.Sort
                toDosWindowTool.SharedProps.Visible = False
                SetSortMode(ZenneRixData.GetClientSettings().Sort.SortMode)
                GlobalLibrary.CurrentScreen = ScreenType.Sort
            Case DesktopClientProcessType.ToDos
                toDosWindowTool.SharedProps.Visible = True
                SetSortMode(ZenneRixData.GetClientSettings().ToDo.SortMode)
                GlobalLibrary.CurrentScreen = ScreenType.ToDos
            ' None changes no tools. Any mode not listed throws.
            Case DesktopClientProcessType.None
            Case Else
                Throw New ArgumentException("Could not manifest to mode: " + AssetManifest.Current.Mode.ToString)
        End Select

        UpdateFormCaption()

        'restore the proper reportPrinting state when the user changes the screens
        If AssetManifest.Current.Mode <> DesktopClientProcessType.None Then
            ' The Finally always calls EndIgnoreToolClick, even when reading the setting throws.
            Try
                Me.BeginIgnoreToolClick()
                generateManifestReportMenuTool.Checked = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportEnabled
            Catch
            Finally
                Me.EndIgnoreToolClick()
            End Try
        End If

        UpdateToolbarEnabledState()
        UpdateScreenLayoutSelectionToolView()
        UpdateAssetModeButtonState()
        UpdateReprintTools()

        MainForm_Fill_Panel.PerformLayout()

        'reset layout anyway so if only visible status has changed, it will render the updated layout on screen
        ResetLayout()
    End Sub

    Private Sub AssetManifest_ModeChangeError(ByVal sender As Object, ByVal e As CannotSwitchManifestModeReason)
        Select Case e
            Case CannotSwitchManifestModeReason.ManifestNotEmpty
                System.Windows.Forms.MessageBox.Show(
                    ResourceValuesContext.Instance.GetString("msg_assets_cannot_switch_screens"),
                    ResourceValuesContext.Instance.GetString("information"), _
                    System.Windows.Forms.MessageBoxButtons.OK, _
                    System.Windows.Forms.MessageBoxIcon.Information _
                )
        End Select

        ' The toolbar is put back on the mode that stayed in effect, so the button the user
        ' clicked does not stay checked.
        UpdateAssetModeButtonState()
    End Sub

#End Region

#Region " License Handling "

    Private Sub CheckLicenseRoles()
    End Sub

#End Region

#End Region

End Class
