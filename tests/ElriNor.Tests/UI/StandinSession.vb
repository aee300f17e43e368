Imports System.Net
Imports System.Net.Sockets
Imports Elvetix.Desktop.Core.Legacy
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports ElriNor.StandinServer

Namespace UI
    ''' <summary>
    ''' The stand-in server on a free local port, and the client set up for it the way ElriNor's command-line
    ''' login does (LoginForm2.SetupProxies with the build's transport, then LoginHelper.TryLogin).
    ''' </summary>
    Public NotInheritable Class StandinSession
        Implements IDisposable

        Public ReadOnly Server As Global.ElriNor.StandinServer.StandinServer
        Public ReadOnly Props As IntraServiceProxyProperties

        Shared Sub New()
            ' The test host gives the tests an AppDomain without an entry assembly, and
            ' IntraServiceProxyProperties reads the client's version from it (ElriNor.exe in the program).
            ' Running an exe's Main in this domain makes it the entry assembly; the stand-in server's Main
            ' stops at once on a port that is no number.
            If Reflection.Assembly.GetEntryAssembly() Is Nothing Then
                Try
                    AppDomain.CurrentDomain.ExecuteAssembly(GetType(Global.ElriNor.StandinServer.StandinServer).Assembly.Location, {"-"})
                Catch ex As FormatException
                End Try
            End If
        End Sub

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            Server = Global.ElriNor.StandinServer.StandinServer.Start(port)
            Props = New IntraServiceProxyProperties With {
                .ServerName = "localhost", .ServerPort = port, .ProfileID = 1,
                .ClientType = Elvetix.Core.ZenneRixClientType.SpeedConsole,
                .Username = "clerk", .Password = "clerk1"}
            Global.ElriNor.UI.LoginForm2.SetupProxies(Global.ElriNor.Core.BuildConfig.DefaultServerCommType, Props)
            ' The program's main window is the rule processor's form (MainForm.Constructor.vb) before any rule runs.
            Global.ElriNor.UI.AdvRelProcessor.MainForm = New Form()
        End Sub

        ''' <summary>Logs in as ElriNor's command-line login does and loads the data.</summary>
        Public Sub LogIn()
            Assert.True(Global.Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, Props, False))
            Global.ElriNor.Core.ZenneRixData.LoadAllData()
        End Sub

        ''' <summary>
        ''' Logs in, loads the data and shows the scan screen on a form as ElriNor's MainForm does (the form is
        ''' the rule processor's main form), in Receive mode; then runs the test.
        ''' </summary>
        Public Shared Sub WithMainPanel(test As Action(Of Global.ElriNor.UI.MainPanel, StandinSession))
            Using session As New StandinSession()
                session.LogIn()
                Global.ElriNor.Core.GlobalLibrary.InitializeGlobals()
                Global.ElriNor.DataModels.AssetManifest.DisposeCurrentManifest()
                Using form As New Form()
                    Dim panel As New Global.ElriNor.UI.MainPanel() With {.Dock = DockStyle.Fill}
                    form.Controls.Add(panel)
                    form.Show()
                    Global.ElriNor.UI.AdvRelProcessor.MainForm = form
                    Global.ElriNor.DataModels.AssetManifest.Current.Mode = Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Receive
                    test(panel, session)
                End Using
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Stop()
            Global.ElriNor.UI.AdvRelProcessor.MainForm.Dispose()
        End Sub
    End Class
End Namespace
