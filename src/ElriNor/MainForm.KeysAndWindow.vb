' Handles the main window's keyboard shortcuts, its first display, resizing and shutdown, hides
' toolbar tools outside the enterprise edition, and sets toolbar tooltips on hover. Every key goes
' first to the advanced-relationship processor, and the shortcut tables run only if it does not
' consume the key. Themes and full screen are both kept in the shared client settings, and a theme
' change is also saved to the app settings. Shown and the key handler both read that client
' settings object, so a flag changed in one is seen by the other.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Contracts
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.AdvancedRelationships.Desktop.Conditions
Imports Elvetix.Core.Configuration
Imports Elvetix.Core.Configuration.AppSettings
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Contracts.Logging
Imports Elvetix.Core.Contracts.Messaging
Imports Elvetix.Core.Contracts.Resources
Imports Elvetix.Core.Win.UI
Imports Elvetix.Wcf.Client
Imports Elvetix.Core
Imports Elvetix.Core.Data
Imports Intra.DesktopClient.Resources
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports ElriNor.Core.Alerts
Imports ElriNor.Core.AssetManager
Imports ElriNor.Core.Printing
Imports ElriNor.Core.Printer
Imports ElriNor.Core.Utils
Imports ElriNor.DataModels
Imports ElriNor.CSharp
Imports TalriTia.Windows.Extensions
Imports TalriTia.Windows.Forms
Imports Infragistics.Win
Imports Intra.Win.UI
Imports Elvetix.Core.Localization
Imports ElriNor.UI
Imports EventArgs = System.EventArgs

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Reloads the relationship set into the processor only when the client setting allows it; when
    ''' the setting is off, the processor is just disabled and keeps whatever relationships it last
    ''' held.
    ''' </summary>
    Private Sub RefreshIntraData()
        If ZenneRixData.GetClientSettings().Main.AdvancedRelationshipsEnabled Then
            ZenneRixData.ClearAdvancedRelationships()
            AdvRelProcessor.SetRelationships(ZenneRixData.GetAdvancedRelationships())
            AdvRelProcessor.Enabled = True
        Else
            AdvRelProcessor.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the theme in three places, in order: the live UI helper, the in-memory client
    ''' settings and the app settings, which are saved to storage at once.
    ''' </summary>
    Private Sub ChangeTheme(theme As ThemeColor)
        ZenneRixUiHelper.Theme = theme
        ZenneRixData.GetClientSettings().Main.Theme = theme
        Dim settings As SpeedConsoleAppSettings = ZenneRixData.GetAppSettings(False)
        settings.Theme = theme
        settings.Save()
    End Sub
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim handled As Boolean = False

        ' A key the processor consumes returns at once, so no shortcut below runs and the handled
        ' flag is never consulted.
        If AdvRelProcessor.CheckKeyPressTrigger(e) Then
            e.Handled = True
            Return
        End If

        ' Matches Control alone; Ctrl+Shift combinations fail this test and reach the third
        ' branch.
        If e.Modifiers = Keys.Control Then
            Select Case e.KeyCode

                Case Keys.P
                    ' Exiting here leaves handled False, so without the panel the key is passed on
                    ' normally.
                    If IntraMainPanel Is Nothing Then Exit Select
                    IntraMainPanel.PrintPreviousManifest(AssetManifest.Current.Mode)
                    handled = True
                    Exit Select
                Case Keys.N
                    If IntraMainPanel Is Nothing Then Exit Select
                    IntraMainPanel.AddUniqueAssetToManifest()
                    handled = True
                    Exit Select
                Case Keys.R
                    ' Ctrl+R leaves handled False, so the key still reaches other controls.
                    RefreshIntraData() '07-10-2021
                    Exit Select
            End Select
        ElseIf e.Modifiers = Keys.None Then
            Select Case e.KeyCode
                Case Keys.F5
                    ' Focus moves to the asset input before the manifest is submitted.
                    IntraMainPanel.FocusAssetInput()
                    IntraRuntimeHelper.SubmitManifest()
                    handled = True
                    Exit Select
                Case Keys.F4
                    mnuPrefMenuItem()
                    handled = True
                    Exit Select
                Case Keys.F11
                    ToggleFullscreenMode()
                    Exit Select
            End Select
        ElseIf (e.Modifiers And Keys.Control) = Keys.Control AndAlso (e.Modifiers And Keys.Shift) = Keys.Shift Then
            Select Case e.KeyCode
                Case Keys.D0
                    ChangeTheme(ThemeColor.UseHighContrast)
                    Exit Select
                Case Keys.D1
                    ChangeTheme(ThemeColor.Blue)
                    Exit Select
                Case Keys.D2
                    ChangeTheme(ThemeColor.Green)
                    Exit Select
                Case Keys.D3
                    ChangeTheme(ThemeColor.Red)
                    Exit Select
                Case Keys.D4
                    ChangeTheme(ThemeColor.Orange)
                    Exit Select
                Case Keys.D5
                    ChangeTheme(ThemeColor.Black)
                    Exit Select
                Case Keys.D9
                    ZenneRixUiHelper.LoadAltStyle1()
                    Exit Select
            End Select
        End If

        ' Runs after the branches above for every key. It reads the form's live ModifierKeys
        ' instead of e.Modifiers, so Ctrl+Shift+M also toggles. Ctrl+F matches but does nothing.
        Select Case AssetManifest.Current.Mode
            Case DesktopClientProcessType.Sort, DesktopClientProcessType.ToDo
                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    Select Case e.KeyCode
                        Case Keys.F
                        Case Keys.M
                            ' Flips the current mode's sort setting, e.g. Sort mode set to Manual
                            ' becomes Auto. Any value other than Manual or Auto is left unchanged.
                            Select Case AssetManifest.Current.Mode
                                Case DesktopClientProcessType.Sort
                                    Select Case ZenneRixData.GetClientSettings().Sort.SortMode
                                        Case SortMode.Manual
                                            ZenneRixData.GetClientSettings().Sort.SortMode = SortMode.Auto
                                        Case SortMode.Auto
                                            ZenneRixData.GetClientSettings().Sort.SortMode = SortMode.Manual
                                    End Select
                                Case DesktopClientProcessType.ToDo
                                    Select Case ZenneRixData.GetClientSettings().ToDo.SortMode
                                        Case SortMode.Manual
                                            ZenneRixData.GetClientSettings().ToDo.SortMode = SortMode.Auto
                                        Case SortMode.Auto
                                            ZenneRixData.GetClientSettings().ToDo.SortMode = SortMode.Manual
                                    End Select
                            End Select

                            ' Repaints so the new sort mode shows at once.
                            Me.Refresh()
                    End Select
                End If
        End Select

        ' Only cases that set handled stop the key, and they also suppress the KeyPress event that
        ' would follow.
        If handled Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Only the stored flag flips here; ClientSettings_ValueChanged then puts the window into or
    ''' out of full screen, and at startup MainForm_Shown applies the stored flag.
    ''' </summary>
    Private Sub ToggleFullscreenMode()
        ZenneRixData.GetClientSettings().Main.FullScreenModeEnabled = Not ZenneRixData.GetClientSettings().Main.FullScreenModeEnabled
    End Sub
    ''' <summary>
    ''' Full screen is applied here rather than in the constructor, so it acts on a window already
    ''' shown. The EnteredIntra trigger fires last, after focus is set.
    ''' </summary>
    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If ZenneRixData.GetClientSettings().Main.FullScreenModeEnabled Then
            FullScreenMode.SetFullScreenMode(Me, True)
        End If

        IntraMainPanel.SetInitialFocus()

        AdvRelProcessor.CheckIntraEventTrigger(EventTriggerType.EnteredIntra)

    End Sub

    Private Sub MainForm_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Config is saved before the connections close, and the window is hidden last.
    ''' </summary>
    Private Sub ApplicationExiting()
        ZenneRixData.SaveClientConfig()
        ZenneRixWcfClient.CloseConnections()
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Enterprise keeps every tool; otherwise the listed tools, looked up by index, are hidden.
    ''' </summary>
    Private Sub InitializeProOrEnterprise()

        If GlobalLibrary.IsEnterpriseEnabled Then
            Return
        End If

        IntraToolbarManager.Tools(37).SharedProps.Visible = False

        IntraToolbarManager.Tools(13).SharedProps.Visible = False
        IntraToolbarManager.Tools(12).SharedProps.Visible = False
        IntraToolbarManager.Tools(18).SharedProps.Visible = False
        IntraToolbarManager.Tools(19).SharedProps.Visible = False
    End Sub

    Private Sub IntraToolbarManager_MouseEnterElement(sender As Object, e As Infragistics.Win.UIElementEventArgs) Handles IntraToolbarManager.MouseEnterElement
        ' GetContext returns Nothing when the hovered element belongs to no tool, which the check
        ' below skips.
        Dim tb As ToolBase = CType(e.Element.GetContext(GetType(ToolBase)), ToolBase)
        If (tb IsNot Nothing) Then

            ' The tooltip is rebuilt on every hover from the tool's Checked state, so a checked
            ' report tool shows "Click to disable manifest report".
            If tb.Key.Equals(generateManifestReportMenuTool.Key) Then
                Dim ptm As PopupMenuTool = CType(tb, PopupMenuTool)
                ptm.SharedProps.ToolTipText = String.Format("Click to {0} manifest report", If(ptm.Checked = True, "disable", "enable"))
            ElseIf tb.Key.Equals(printReceiveMenuTool.Key) OrElse tb.Key.Equals(printSortMenuTool.Key) OrElse tb.Key.Equals(printToDoMenuTool.Key) Then
                Dim ptm As PopupMenuTool = CType(tb, PopupMenuTool)
                ptm.SharedProps.ToolTipText = String.Format("Click to {0} manifest printing", If(ptm.Checked = True, "disable", "enable"))
            End If
        End If
    End Sub

End Class
