' Shows a sign-in page in an embedded WebBrowser while a background timer polls the login service
' with the request id until it reports success or a final failure. The constructor builds the
' browser and starts a one-shot timer. Each callback makes one DoSsoLogin call, hands the result
' to the UI thread, then re-arms the timer, so polls never overlap. Success stores the principal
' and ends the dialog with OK; a failure that is no longer waiting shows the error and ends it
' with Abort.
Imports System.Threading
Imports TalriTia.Windows
Imports Elvetix.Contracts.Security
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Desktop.WebClient.Legacy.Requests.Login

Public Class DelegatedSsoForm
    Private browser As WebBrowser
    Private loginStatusTimer As Threading.Timer
    ''' <summary>
    ''' Five seconds becomes a due time of CInt(5000.0) = 5000 ms; the period is always
    ''' Timeout.Infinite, so each scheduling fires exactly once.
    ''' </summary>
    Private Shared POLLING_INTERVAL As TimeSpan = TimeSpan.FromSeconds(5)
    Private _closing As Boolean = False
    Private cookies As List(Of String) = New List(Of String)

    Public Sub New(requestId As String)
        Me.RequestId = requestId
        Me.Size = New Size(480, 720)
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        browser = New WebBrowser()
        browser.Dock = DockStyle.Fill
        browser.ScriptErrorsSuppressed = True
        browser.AllowWebBrowserDrop = False
        Me.Controls.Add(browser)

        ' The first poll runs 5000 ms after construction, whether or not a page has been navigated
        ' by then.
        loginStatusTimer = New Threading.Timer(AddressOf loginStatusTimer_Callback, Nothing,
            CInt(POLLING_INTERVAL.TotalMilliseconds), Timeout.Infinite)

        AddHandler browser.DocumentCompleted, Sub()
                                              End Sub

        WinInetHelper.SupressCookiePersist()
        WinInetHelper.EndBrowserSession()

    End Sub

    Private Sub loginStatusTimer_Callback(sender As Object)
        If _closing Then
            Return
        End If

        ' Any exception from the service call or from Invoke is swallowed, so a failed poll is
        ' simply retried on the next tick.
        Try
            Dim result As SsoLoginResult = IntraLoginServiceProxy2.Instance.Service.DoSsoLogin(RequestId)
            If result IsNot Nothing Then
                ' Invoke runs the handler on the UI thread and blocks the timer thread until it
                ' returns; setting DialogResult on a modally shown form closes it.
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

        ' Checked again because the form may have closed during the service call, and re-arming
        ' then would keep polling a closed form.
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

    Public Property Url() As String
        Get
            Return browser.Url.ToString()
        End Get
        Set(value As String)
            browser.Navigate(value)
        End Set
    End Property

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        _closing = True

        MyBase.OnFormClosed(e)
        loginStatusTimer.Change(Timeout.Infinite, Timeout.Infinite)
    End Sub
End Class
