' Implements the same polling login dialog as the WebBrowser version, but hosts a WebView2 control
' whose runtime is created asynchronously in the Load handler. A one-shot timer calls DoSsoLogin
' with the request id every 5 seconds and re-arms itself after each attempt. Success stores the
' principal and ends the dialog with OK; a final failure shows the error and ends it with Abort.
' The WebView2 core is not ready until Load finishes, so a Url assigned earlier is only stored.
' Load navigates to it once initialization and cookie clearing are done.
Imports System.Threading
Imports TalriTia.Windows
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Configuration
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Desktop.WebClient.Legacy.Requests.Login
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports System.IO

Public Class DelegatedSsoForm2
    Private loginStatusTimer As Threading.Timer
    Private Shared POLLING_INTERVAL As TimeSpan = TimeSpan.FromSeconds(5)
    Private webView As WebView2
    Private _closing As Boolean = False
    Private cookies As List(Of String) = New List(Of String)

    Public Sub New(requestId As String)
        Me.RequestId = requestId
        Me.Size = New Size(480, 720)
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        webView = New WebView2()
        webView.Dock = DockStyle.Fill
        Me.Controls.Add(webView)

        ' Polling starts here, independently of the Load handler, so the first poll can run before
        ' the browser has finished initializing.
        loginStatusTimer = New Threading.Timer(AddressOf loginStatusTimer_Callback, Nothing,
            CInt(POLLING_INTERVAL.TotalMilliseconds), Timeout.Infinite)

        WinInetHelper.SupressCookiePersist()
        WinInetHelper.EndBrowserSession()

    End Sub

    Private Sub loginStatusTimer_Callback(sender As Object)
        If _closing Then
            Return
        End If

        Try
            Dim result As SsoLoginResult = IntraLoginServiceProxy2.Instance.Service.DoSsoLogin(RequestId)
            If result IsNot Nothing Then
                ' Invoke blocks the thread-pool thread until the UI thread has handled the result;
                ' a failure still waiting for the user changes nothing, so the next tick simply
                ' polls again.
                Me.Invoke(
                    Sub()
                        If result.Sucess Then
                            Me.UserPrincipal = result.Principal
                            Me.DialogResult = DialogResult.OK
                        Else
                            If Not result.StillWaitingForUserLogin Then
                                MessageBox.Show(result.ErrorMessage, "Login Error", MessageBoxButtons.OK,
                                                MessageBoxIcon.Error)
                                Me.DialogResult = DialogResult.Abort
                            End If

                        End If
                    End Sub)
            End If
        Catch ex As Exception

        End Try

        ' Re-checked after the call so that a close during it stops polling instead of re-arming
        ' the timer.
        If _closing Then
            Return
        End If
        loginStatusTimer.Change(CInt(POLLING_INTERVAL.TotalMilliseconds), Timeout.Infinite)
    End Sub

    Private _RequestId As String
    Public Property RequestId() As String
        Get
            Return _RequestId
        End Get
        Set
            _RequestId = Value
        End Set
    End Property

    Private _UserPrincipal As ZenneRixUserPrincipal
    Public Property UserPrincipal() As ZenneRixUserPrincipal
        Get
            Return _UserPrincipal
        End Get
        Set
            _UserPrincipal = Value
        End Set
    End Property

    Private _url As String
    ''' <summary>
    ''' Set only at the end of Load, after CoreWebView2 exists; until then Url assignments are
    ''' stored but not navigated.
    ''' </summary>
    Private _formLoaded As Boolean = False

    Public Property Url() As String
        Get
            Return _url
        End Get
        Set(value As String)
            _url = value
            If _formLoaded Then
                NavigateToUrl(_url)
            End If
        End Set
    End Property

    Private Sub NavigateToUrl(url As String)
        ' New Uri requires an absolute URL string and throws on a relative or malformed one.
        webView.Source = New Uri(url)
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        _closing = True

        MyBase.OnFormClosed(e)
        loginStatusTimer.Change(Timeout.Infinite, Timeout.Infinite)
    End Sub

    Private Async Sub DelegatedSsoForm2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim appDataPath = AppDataPathHelper.AppDataDirectory

        ' Enabling single sign-on with the OS primary account lets the page authenticate as the
        ' signed-in Windows account. The user data folder is the webview subfolder of the
        ' application data directory.
        Dim envOptions = New CoreWebView2EnvironmentOptions(Nothing, Nothing, Nothing, False, Nothing)
        envOptions.AllowSingleSignOnUsingOSPrimaryAccount = True

        Dim env = Await CoreWebView2Environment.CreateAsync(Nothing, Path.Combine(appDataPath, "webview"),
                                                            envOptions)

        Await webView.EnsureCoreWebView2Async(env)

        Dim isScriptEnabled = webView.CoreWebView2.Settings.IsScriptEnabled

        ' Cookies in that persistent profile folder are cleared on every load, so each dialog
        ' starts without a previous web session.
        webView.CoreWebView2.CookieManager.DeleteAllCookies()

        _formLoaded = True
        ' A Url assigned before Load completed is navigated here; an empty or whitespace Url
        ' leaves the view blank.
        If Not String.IsNullOrWhiteSpace(Url) Then
            NavigateToUrl(Url)
        End If
    End Sub
End Class
