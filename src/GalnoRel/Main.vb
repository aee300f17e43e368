Public Class Main
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <System.STAThreadAttribute()>
    Public Shared Sub Main()
        ' The designer reads the client settings, labels and variables from the server, so the
        ' user logs in first as ElriNor does from its command line:
        ' GalnoRel.exe user password host [port] [profile id]
        If Not Login(Environment.GetCommandLineArgs().Skip(1).ToArray()) Then Exit Sub
        ElriNor.Core.ZenneRixData.LoadAllData()
        Application.Run(New IntraDesigner)
    End Sub

    Private Shared Function Login(args As String()) As Boolean
        If args.Length < 3 Then
            MessageBox.Show("Usage: GalnoRel user password host [port] [profile id]", "GalnoRel")
            Return False
        End If

        Dim props = Elvetix.Desktop.Core.Legacy.IntraServiceProxyProperties.Instance
        props.Username = args(0)
        props.Password = args(1)
        props.ServerName = args(2)
        If args.Length > 3 Then props.ServerPort = CInt(args(3))
        ' A missing profile id falls back to profile 1, as in ElriNor.
        props.ProfileID = If(args.Length > 4, CInt(args(4)), 1)
        props.ClientType = Elvetix.Core.ZenneRixClientType.Speed
        If String.IsNullOrEmpty(props.AppInstanceName) Then props.AppInstanceName = Elvetix.Wcf.Client.ZenneRixWcfClient.GetInstanceName()

        ' The designer talks to the server over the web transport.
        Dim desktopWebClient As New Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixDesktopWebClient()
        IntraDesktopServiceProxy.Instance = New IntraDesktopServiceProxy(Function() desktopWebClient, Function() Elvetix.Wcf.Client.ZenneRixWcfClient.SpeedConsole)
        IntraDesktopServiceProxy.Instance.PreferredClientType = Elvetix.Desktop.WebClient.Legacy.Proxies.ElvetixServiceClientType.Web
        Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixDesktopServiceWebClient.Instance = New Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixDesktopServiceWebClient()

        If Not Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, props, False) Then Return False
        Return True
    End Function
End Class
