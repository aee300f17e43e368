Imports ApplicationSettingsBase = System.Configuration.ApplicationSettingsBase 'ApplicationSettingsBase class
Imports TalriTia.Core
Imports Elvetix.Core
Imports Elvetix.Core.Configuration
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.Controls
Imports Elvetix.Desktop.Core
Imports Elvetix.Desktop.Core.Legacy
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports ElriNor.UI
Imports System.Globalization
Imports System.Security
Imports System.Security.Permissions

Public Class Main

#Region " Fields "

    Friend Shared frm_Main As MainForm 'holds a reference to the MainForm instance so it does not get garbage collected
    Friend Shared CommandLineArgs As CommandLineArgs 'holds reference to object extracted from command line argumens...

    Public Shared ProfileName As String
    Public Shared Profile As ProfileItem

#End Region

    ''' <summary>
    ''' Guards against re-entry, because Assembly.Load inside this handler can raise AssemblyResolve
    ''' again for the same name; a nested call returns Nothing instead of recursing.
    ''' </summary>
    Public Shared Function AssemblyResolver(ByVal sender As Object, ByVal e As ResolveEventArgs) As System.Reflection.Assembly
        If _bResolvingAssembly Then
            Return Nothing
        Else
            _bResolvingAssembly = True
            Dim a As System.Reflection.Assembly = Nothing
            Try
                Dim an As New System.Reflection.AssemblyName(e.Name)
                ' Loads by simple name only, so version, culture and public key token in the
                ' request are ignored. On failure this returns Nothing and the runtime reports its
                ' usual load error.
                a = System.Reflection.Assembly.Load(an.Name)
            Catch ex As Exception
            End Try
            _bResolvingAssembly = False
            Return a
        End If
    End Function

    Friend Shared Sub CurrentDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        MessageBox.Show(DirectCast(e.ExceptionObject, Exception).Message, "Unhandled Exception", MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
    End Sub

    <STAThread()>
    Public Shared Sub main(ByVal args As String())
        VelopackUpdater.Bootstrap() ' MUST be first — handles install/update/uninstall hooks
        Dim config = New AppSettings.SpeedConsoleAppSettings
        Dim culture As System.Globalization.CultureInfo = Nothing
        Try
            ' An unknown culture name throws and is ignored, leaving culture as Nothing.
            If Not String.IsNullOrEmpty(config.Language) Then
                culture = System.Globalization.CultureInfo.GetCultureInfo(config.Language)
            End If
        Catch ex As Exception
        End Try

        Intra.Resources.Core.ResourceValuesContext.Instance = Intra.Resources.Core.ResourceHelper.CreateResourceContext(GetType(Intra.DesktopClient.Resources.RTemplate).Assembly, culture)

        'Enable TLS 1.2 — .NET 4.6.2's default SecurityProtocol is SystemDefault which
        'can exclude TLS 1.2, causing "server closed the connection" against Cloudflare-
        'terminated hosts. Setting the bit-flags explicitly makes the desktop client behave
        'like every modern HTTPS client.
        System.Net.ServicePointManager.SecurityProtocol =
            System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12

        'Check for Velopack updates at startup.
        VelopackUpdater.CheckForUpdatesAtStartup()

        ZenneRixUiHelper.ClientType = ZenneRixClientType.Speed
        ' High contrast overrides the saved theme; a saved Theme of 0 means the default theme.
        If SystemInformation.HighContrast Then
            ZenneRixUiHelper.Theme = Configuration.Settings.ThemeColor.UseHighContrast
        ElseIf config.Theme = 0 Then
            ZenneRixUiHelper.Theme = ZenneRixUiHelper.DefaultTheme
        Else
            ZenneRixUiHelper.Theme = CType(config.Theme, Configuration.Settings.ThemeColor)
        End If

        ' If Demand throws, the message is shown but start-up continues. The resolver and splash
        ' screen are set up first, so they stay active either way.
        Try
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf AssemblyResolver
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException

            If ZenneRixUiHelper.UseNewTheme = True Then
                AppStartupSplashScreen.ShowSplashScreen(ZenneRixUiHelper.ThemeColors.Blueish_v8, New Size(334, 394))
                AppStartupSplashScreen.UpdateStatus("Connecting...")
            Else
                ConnectingToServerSplashScreen.Show(ConnectingToServerSplashScreen.SplashScreenType.IntraLogo)
            End If
            DebugHelper.ShowRuntimeNotification()

            'Ensure we have full-trust security permissions
            Dim pset As New PermissionSet(PermissionState.Unrestricted)
            pset.Demand()
        Catch ex As System.Security.SecurityException
            MessageBox.Show("This application requires full-trust security permissions to execute.")
        End Try

        Try
            config.ApplyClickOnceAppSettings()
        Catch ex As Exception
        End Try

        ' One-time startup migration: force every stored service URL to the current
        ' service endpoint.
        Try
            DesktopServiceUrlMigrator.TryMigrateHost(config)
        Catch ex As Exception
        End Try

        ' Remove orphaned ClickOnce installs
        Try
            ClickOnceCleanup.RemoveOldClickOnceInstalls()
        Catch ex As Exception
        End Try

        Try
            ' The error is shown here, and the exception is then rethrown.
            RunProgram(args)
        Catch ex As Exception
            MessageBoxHelper.ShowErrorMessage(Nothing, ex.Message, ex)
            Throw ex
        End Try
    End Sub

    Private Shared Sub RunProgram(Optional ByVal args() As String = Nothing)
        ' The args never change between passes, so each pass parses the same arguments again.
        ' StartMainApplication always returns False, so after one main-window session from a
        ' command-line login the program ends without showing the login dialog.
        Do While Not args Is Nothing AndAlso args.Length > 0 AndAlso DoCommandLineLogin(args)
            If Not StartMainApplication() Then
                Exit Sub
            End If
        Loop

        ' Do...Loop While shows the dialog at least once. This is reached when no args are given
        ' or the command-line login fails.
        Do
        Loop While DoLoginFormValidation() AndAlso StartMainApplication()
    End Sub

    Private Shared Function DoCommandLineLogin(args() As String) As Boolean
        Dim blnAttemptLogin As Boolean = False
        CommandLineArgs = New CommandLineArgs
        CommandLineArgumentParser.ParseArguments(args, CommandLineArgs)

        ' Both user name and password must be present; with either missing, host, port and
        ' protocol are still saved but no login is attempted.
        If Not String.IsNullOrEmpty(CommandLineArgs.UserName) AndAlso Not String.IsNullOrEmpty(CommandLineArgs.Password) Then
            blnAttemptLogin = True
        End If

        ' A missing or non-positive ProfileID falls back to profile 1.
        Dim iProfileId = 1
        If CommandLineArgs.ProfileID > 0 Then
            iProfileId = CommandLineArgs.ProfileID
        End If

        Dim speedSettings = New AppSettings.SpeedConsoleAppSettings
        Dim settingsChanged As Boolean = False
        If Not String.IsNullOrEmpty(CommandLineArgs.Host) Then
            speedSettings.Host = CommandLineArgs.Host
            settingsChanged = True
        End If
        If CommandLineArgs.Port > 0 Then
            speedSettings.Port = CommandLineArgs.Port
            settingsChanged = True
        End If
        If Not String.IsNullOrEmpty(CommandLineArgs.Protocol) Then
            ' http and https map to the same stored value 1 and tcp maps to 0. Any other text
            ' leaves the saved protocol unchanged.
            If String.Equals("http", CommandLineArgs.Protocol, StringComparison.OrdinalIgnoreCase) OrElse String.Equals("https", CommandLineArgs.Protocol, StringComparison.OrdinalIgnoreCase) Then
                speedSettings.Protocol = 1
                settingsChanged = True
            ElseIf String.Equals("tcp", CommandLineArgs.Protocol, StringComparison.OrdinalIgnoreCase) Then
                speedSettings.Protocol = 0
                settingsChanged = True
            Else
                Console.WriteLine("'" + CommandLineArgs.Protocol + "' is an invalid communication protocol.  Valid values are 'https' or 'tcp'")
            End If
        End If

        ' Overrides from the command line are saved, so they persist into later starts and the
        ' login dialog.
        If settingsChanged Then
            speedSettings.Save()
        End If

        If blnAttemptLogin Then
            Dim props = IntraServiceProxyProperties.Instance
            props.ServerName = speedSettings.Host
            props.ServerPort = speedSettings.Port
            props.ClientType = Elvetix.Core.ZenneRixClientType.Speed
            props.ProfileID = iProfileId 'Use the profile 1 by default...
            props.Username = CommandLineArgs.UserName
            props.Password = CommandLineArgs.Password
            props.ServerPrincipalName = speedSettings.ServerPrincipalName
            DebugHelper.ApplyClickOnceRuntimeConfiguration(props) 'MUST be called AFTER ServerName Port and ClientType are set
            UI.LoginForm2.SetupProxies(BuildConfig.DefaultServerCommType, props)

            If Win.UI.LoginHelper.TryLogin(Nothing, props, False) Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Shared Function DoLoginFormValidation() As Boolean
        Dim _MainLoginForm As New UI.LoginForm2()
        _MainLoginForm.SetAppVersion(GetAppVersionString())
        _MainLoginForm.LoadLoginForm()
        Dim dlgResult As DialogResult = _MainLoginForm.ShowDialog

        'keep track of the principal after dialog is finished
        If Not _MainLoginForm.UserPrincipal Is Nothing Then
            System.Threading.Thread.CurrentPrincipal = _MainLoginForm.UserPrincipal
        End If

        'keep track of the profile selected (if user successfully logged in)
        ProfileName = _MainLoginForm.ProfileName
        Profile = _MainLoginForm.Profile
        ZenneRixData.ProfileName = ProfileName

        _MainLoginForm.Dispose()

        If dlgResult = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            ' On cancel the profile name is cleared in both places, so no stale profile stays
            ' active.
            ProfileName = ""
            ZenneRixData.ProfileName = ""
            Return False
        End If
    End Function

    Private Shared Sub ShowSplashScreen()
        If ZenneRixUiHelper.UseNewTheme = True Then
            AppStartupSplashScreen.ShowSplashScreen(ZenneRixUiHelper.ThemeColors.Blueish_v8)
        Else
            BigSplash.ShowSplashScreen()
        End If
    End Sub

    Public Shared Sub CloseSplashScreen()
        If ZenneRixUiHelper.UseNewTheme = True Then
            AppStartupSplashScreen.CloseSplashScreen()
        Else
            BigSplash.CloseSplashScreen()
        End If
    End Sub

    Public Shared Sub UpdateSplashStatusText(ByVal text As String)
        If ZenneRixUiHelper.UseNewTheme = True Then
            AppStartupSplashScreen.UpdateStatus(text)
        Else
            BigSplash.UpdateStatus(text)
        End If

    End Sub

    Private Shared Function StartMainApplication() As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            ' State is reset on every session, since each login runs this again.
            ApplicationState.Reset()
            ShowSplashScreen()
            UpdateSplashStatusText("Loading Application...	")
            UpdateSplashStatusText("Loading Data...	")
            ZenneRixData.LoadAllData()
            GlobalLibrary.InitializeGlobals()

            'apply application theme settings
            Dim theme As Configuration.Settings.ThemeColor = ZenneRixData.GetClientSettings.Main.Theme
            ' The server-side theme replaces the one chosen before login. It is saved locally so
            ' the next start shows it before login.
            ZenneRixUiHelper.Theme = If(theme = Configuration.Settings.ThemeColor.None, ZenneRixUiHelper.DefaultTheme, theme)
            Dim speedSettings = New AppSettings.SpeedConsoleAppSettings
            speedSettings.Theme = CType(ZenneRixData.GetClientSettings.Main.Theme, Integer)
            speedSettings.Save()

            'Instantiate main form instance and begin processing
            frm_Main = New MainForm()
            Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.MainForm = frm_Main
            Cursor.Current = Cursors.Default
            ' Blocks until the main form closes.
            Application.Run(frm_Main)
        Catch ex As Exception
            LoggingHandler.HandleError(ex)
            Throw
        Finally
            Cursor.Current = Cursors.Default
            ' Clears the signed-in identity so the next login does not inherit it.
            System.Threading.Thread.CurrentPrincipal = Nothing
        End Try

        ' Always False, which ends both loops in RunProgram after one session.
        Return False
    End Function

    Public Shared Function GetAppVersionString() As String
        Return GetType(Main).Assembly.GetName.Version.ToString
    End Function

    Private Shared Sub EnsureIntraReportCodeReference()
        Dim x = GetType(IntraReportCode.Code)
        'Just to prevent the code from being optimized away in a release build...
    End Sub

    Private Shared Sub EnsureSsrsReportViewerAssemblyReferences()
        Dim x = GetType(Microsoft.Reporting.WinForms.Report)
        'Since these reference assemblies (Microsoft.ReportViewer.WinForms.dll and Microsoft.ReportingServices.RdlExpressions.dll), are not used
        'in the primary code path, but they need to be loaded to prevent a runtime crash after the report is run and the app tries to create
        'the SSRS calculation code.  The crash appears to be because the assemblies are loaded at a higher security context level
        'in the debug environment, which allows the generated SSRS code to compile successfully even though nothing actually calls it.
        'When running in a reduced security context (such as production in a ClickOnce deployment), the assemblies are not loaded,
        'and this results in an access denied or file not found error (I don't recall which).
    End Sub

    <System.ThreadStatic()>
    Shared _bResolvingAssembly As Boolean = False
End Class
