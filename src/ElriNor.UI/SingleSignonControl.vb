' Runs single sign-on for a client name and profile. A click asks the login service to start SSO,
' then either shows a modal embedded-browser form or opens the sign-in URL in the system browser.
' In the system-browser case a one-shot timer polls the service with the request ID every five
' seconds. It reschedules itself until the result succeeds or stops waiting. Outcomes are reported
' through SignInSuccess or SignInFailed, with UserPrincipal set on success. On disposal, the
' _closing flag and disposing the timer stop further polls.
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Win.UI
Imports Elvetix.Desktop.Core.Dtos
Imports Elvetix.Desktop.WebClient.Legacy.Proxies

Public Class SingleSignonControl
    Private loginStatusTimer As Threading.Timer
    Private _closing As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.Size = New Size(200, 200)

        btnSignIn = New UltraButton()
        btnSignIn.Text = "Login"
        btnSignIn.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        btnSignIn.Size = New Size(160, 40)
        ' Centres the button in the 200x200 control: ((200-160)\2, (200-40)\2) gives (20, 80).
        btnSignIn.Location = New Point((Me.Size.Width - btnSignIn.Width) \ 2, (Me.Size.Height - btnSignIn.Height) \ 2)
        Me.Controls.Add(btnSignIn)

        If ZenneRixUiHelper.UseNewTheme Then
            btnSignIn.ButtonStyle = CType(1, UIElementButtonStyle)
            btnSignIn.Appearance.BorderColor = Color.White
            btnSignIn.Appearance.BorderAlpha = Alpha.Transparent
            btnSignIn.HotTrackAppearance.BorderColor = Color.White
        End If
    End Sub

    Public Event SignInSuccess As EventHandler
    Public Event SignInFailed As EventHandler

    Public Property ClientName As String
    Public Property ProfileID As Integer
    Public Property BrowserType As DesktopClientDelegatedSsoBrowserType = DesktopClientDelegatedSsoBrowserType.ControllableBrowser
    Public Property UserPrincipal As ZenneRixUserPrincipal
    ''' <summary>
    ''' Holds the request ID and sign-in URL from the latest initiation, and the polling callback
    ''' reads it, so a new click changes what later polls ask about.
    ''' </summary>
    Private _ssoInitProps As InitiateSsoResultDto

    Private Sub btnSignIn_Click(sender As Object, e As EventArgs) Handles btnSignIn.Click
        Dim parameters As New InitiateSsoParametersDto
        parameters.ClientName = Me.ClientName
        parameters.ClientType = 0
        parameters.ProfileId = Me.ProfileID
        ' This runs synchronously on the UI thread, and an exception here leaves the handler
        ' before any browser is shown.
        _ssoInitProps = IntraLoginServiceProxy2.Instance.Service.InitiateSingleSignon(parameters)

        Select Case BrowserType

            Case DesktopClientDelegatedSsoBrowserType.ControllableBrowser
                Using frmDelegatedAuth = New DelegatedSsoForm2(_ssoInitProps.RequestId)
                    frmDelegatedAuth.StartPosition = FormStartPosition.CenterParent
                    frmDelegatedAuth.Url = _ssoInitProps.SignInUrl
                    ' Any result other than OK, including closing the dialog, raises SignInFailed.
                    If frmDelegatedAuth.ShowDialog(Me) = DialogResult.OK Then

                        UserPrincipal = frmDelegatedAuth.UserPrincipal
                        RaiseEvent SignInSuccess(Me, EventArgs.Empty)
                    Else
                        RaiseEvent SignInFailed(Me, EventArgs.Empty)
                    End If
                End Using

            Case DesktopClientDelegatedSsoBrowserType.SystemBrowser
                Dim browser = New Process
                browser.StartInfo = New ProcessStartInfo With {
                    .UseShellExecute = True,
                    .FileName = _ssoInitProps.SignInUrl
                }
                browser.Start()
                ' Disposing the earlier timer on a repeated click keeps a single poll chain, tied
                ' to the latest request.
                If loginStatusTimer IsNot Nothing Then loginStatusTimer.Dispose()
                ' The due time is 5000 ms and the period is Infinite, so the timer fires once. The
                ' callback re-arms it with Change, so polls never overlap.
                loginStatusTimer = New Threading.Timer(AddressOf loginStatusTimer_Callback, Nothing, CInt(SingleSignonControl.POLLING_INTERVAL.TotalMilliseconds), Timeout.Infinite)

        End Select
    End Sub

    Private Shared POLLING_INTERVAL As TimeSpan = TimeSpan.FromSeconds(5)
    Private Sub loginStatusTimer_Callback(sender As Object)
        If Not _closing Then
            Dim finished As Boolean = False
            Try
                Dim result = IntraLoginServiceProxy2.Instance.Service.DoSsoLogin(_ssoInitProps.RequestId)
                ' A null result or an exception leaves finished False, so polling continues. Only
                ' success, or the service no longer waiting, ends it.
                finished = result IsNot Nothing AndAlso (result.Sucess OrElse Not result.StillWaitingForUserLogin)
                If result IsNot Nothing Then
                    ' The callback runs on a thread-pool thread. Invoke blocks until the UI thread
                    ' has run this delegate, so the events are raised on the UI thread.
                    Me.Invoke(
                        Sub()
                            If result.Sucess Then
                                UserPrincipal = result.Principal
                                RaiseEvent SignInSuccess(Me, EventArgs.Empty)
                            Else
                                If Not result.StillWaitingForUserLogin Then
                                    RaiseEvent SignInFailed(Me, EventArgs.Empty)
                                End If
                            End If
                        End Sub)
                End If
            Catch ex As Exception
            End Try

            ' Checked again because the control may be disposed during the service call. No
            ' poll is scheduled after disposal or once sign-in has finished.
            If Not _closing AndAlso Not finished Then
                Try
                    ' The timer may be disposed between the check above and this call, and the
                    ' resulting ObjectDisposedException is ignored.
                    loginStatusTimer.Change(CInt(SingleSignonControl.POLLING_INTERVAL.TotalMilliseconds), Timeout.Infinite)
                Catch ex As ObjectDisposedException
                End Try
            End If
        End If


    End Sub

    Private Sub SingleSignonControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposes the timer, so no further poll is scheduled. A callback already running is not
        ' cancelled, but it sees _closing and does not reschedule.
        _closing = True
        If loginStatusTimer IsNot Nothing Then loginStatusTimer.Dispose()
    End Sub

End Class
