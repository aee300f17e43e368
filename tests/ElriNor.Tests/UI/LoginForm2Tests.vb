Imports Elvetix.Core
Imports Elvetix.Contracts.Data
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Xunit

Namespace UI
    ''' <summary>
    ''' Joins the "Client" collection with the other tests that go through the static proxies a
    ''' StandinSession sets up.
    ''' </summary>
    <Collection("Client")>
    Public Class LoginForm2Tests

        <Fact>
        Public Sub SetupProxies_DesktopServiceAnswersOverTheWebTransport()
            Using session As New StandinSession()
                ' The StandinSession constructor has already called SetupProxies with the build's
                ' transport, so the shared proxy instance is configured before it is read here.
                Dim proxy = ElvetixDesktopServiceProxy.Instance
                Assert.Equal(ElvetixServiceClientType.Web, proxy.PreferredClientType)
                Assert.False(String.IsNullOrEmpty(session.Props.AppInstanceName))

                ' The login uses the session's "clerk" credentials, and the name is compared
                ' without case.
                Dim principal = proxy.Service.AuthenticateUser(New ZenneRixClientInfo With {.ClientType = ZenneRixClientType.SpeedConsole})
                Assert.True(principal.Identity.IsAuthenticated)
                Assert.Equal("clerk", principal.Identity.Name, ignoreCase:=True)
            End Using
        End Sub
    End Class
End Namespace
