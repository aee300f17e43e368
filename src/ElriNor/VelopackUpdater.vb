Imports System.Configuration
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Threading.Tasks
Imports Elvetix.Core.Configuration.AppSettings
Imports Velopack
Imports Velopack.Locators

''' <summary>
''' Auto-update via Velopack, sourcing updates from the server's
''' app-connector endpoint (/api/apps/velopack/desktopclient).
'''
''' The update server URL is never baked in. It is resolved at runtime
''' from the "Velopack.UpdateUrl" app.config key, and when that key is
''' absent (or empty) it falls back to the host that
''' SpeedConsoleAppSettings.Host tracks. The update path is wrapped in
''' try/catch and silently does nothing when unconfigured.
''' </summary>
Friend Module VelopackUpdater

    Private Const UpdateUrlSettingKey As String = "Velopack.UpdateUrl"
    Private Const FeedPath As String = "api/apps/velopack/desktopclient"

    ' Placeholder default host: treat as unconfigured.
    Private Const UnconfiguredHost As String = "server"

    ''' <summary>
    ''' This is the most time startup waits for the check and download before cancelling and
    ''' carrying on.
    ''' </summary>
    Private ReadOnly UpdateBudget As TimeSpan = TimeSpan.FromSeconds(30)

    ''' <summary>
    ''' For hand-rolled entry points: runs <see cref="VelopackApp.Build()"/>.Run(),
    ''' which must occur before ordinary app startup.
    ''' </summary>
    Friend Sub Bootstrap()
        VelopackApp.Build().Run()
    End Sub

    ''' <summary>
    ''' Resolves the feed URL, constructs the UpdateManager, and if the app
    ''' is installed and an update is available, applies it and restarts.
    ''' Failures are swallowed so the app starts normally. Never shows error UI.
    ''' </summary>
    Friend Sub CheckForUpdatesAtStartup()
        Try
            Dim feedUrl As String = ResolveFeedUrl()
            If String.IsNullOrWhiteSpace(feedUrl) Then
                Return
            End If

            Dim manager As New UpdateManager(feedUrl, Nothing, Nothing)

            ' Only update real installed builds (Velopack manager won't
            ' self-update from a portable dev run).
            If Not manager.IsInstalled Then
                Return
            End If

            ' Wait blocks the caller for up to 30000 ms; a faulted task makes Wait throw, and the
            ' Catch below swallows that.
            Using cts As New CancellationTokenSource()
                ' Task.Run keeps the async work off the caller's synchronization context, so the
                ' blocking Wait cannot deadlock a UI thread.
                Dim updateTask As Task = Task.Run(Function() ApplyIfUpdateAvailableAsync(manager, cts.Token))
                If Not updateTask.Wait(CInt(UpdateBudget.TotalMilliseconds)) Then
                    cts.Cancel()
                End If
            End Using
        Catch ex As Exception
            ' Deliberate silence: never display an error from the update path.
        End Try
    End Sub

    ''' <summary>
    ''' Checks for, downloads and applies an update. Runs on a pool thread.
    ''' </summary>
    Private Async Function ApplyIfUpdateAvailableAsync(mgr As UpdateManager, ct As CancellationToken) As Task
        Dim newVersion As UpdateInfo = Await mgr.CheckForUpdatesAsync()
        If newVersion Is Nothing Then
            Return
        End If

        ' Checking the token before each step stops a timed-out run from starting a download or
        ' restarting the process after startup has moved on.
        ct.ThrowIfCancellationRequested()
        Await mgr.DownloadUpdatesAsync(newVersion, Nothing, ct)

        ct.ThrowIfCancellationRequested()
        ' Restarts the process on success.
        mgr.ApplyUpdatesAndRestart(newVersion, Nothing)
    End Function

    ''' <summary>
    ''' Resolves the fully-qualified Velopack feed URL with the following
    ''' precedence: explicit app.config "Velopack.UpdateUrl", then the
    ''' same host tracked by SpeedConsoleAppSettings.Host. Returns Nothing
    ''' (silent no-op downstream) when neither is configured.
    ''' </summary>
    Private Function ResolveFeedUrl() As String
        ' 1) Explicit override in app.config wins.
        Dim explicitUrl As String = ConfigurationManager.AppSettings(UpdateUrlSettingKey)
        ' An explicit URL is used as given after trimming, with no scheme forced and no feed path
        ' appended.
        If Not String.IsNullOrWhiteSpace(explicitUrl) Then
            Return explicitUrl.Trim()
        End If

        ' 2) Derive from the host the client already talks to.
        Try
            Dim settings As New SpeedConsoleAppSettings()
            ' Any failure while reading settings falls to the Catch and yields Nothing, which the
            ' caller treats as unconfigured.
            Return BuildFeedUrlFromHost(settings.Host)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the https feed URL from a bare or protocol-qualified host
    ''' value. Returns Nothing for a null/empty host or the "server"
    ''' default, so the callers silently no-op rather than attempt a bogus URL.
    ''' </summary>
    Friend Function BuildFeedUrlFromHost(host As String) As String
        If String.IsNullOrWhiteSpace(host) Then
            Return Nothing
        End If

        Dim value As String = host.Trim()

        ' Treat the default placeholder as unconfigured.
        If String.Equals(value, UnconfiguredHost, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If

        ' Strip any protocol prefix ("https://", "http://", ...) so we own
        ' the scheme decision below.
        Dim match As Match = Regex.Match(value, "^[a-zA-Z][a-zA-Z0-9+.\-]*://")
        If match.Success Then
            value = value.Substring(match.Length)
        End If
        value = value.Trim().Trim("/"c)

        If value.Length = 0 Then
            Return Nothing
        End If

        Return "https://" & value & "/" & FeedPath
    End Function

End Module
