Imports System.Security.Principal
Imports Elvetix.Core
Imports Elvetix.Core.Configuration.AppSettings
Imports Elvetix.Core.Win.UI
Imports Elvetix.Desktop.Core.Legacy
Imports Elvetix.Desktop.WebClient.Legacy
Imports Elvetix.Desktop.WebClient.Legacy.Clients
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Wcf.Client

''' <summary>
''' The login dialog of ElriNor: the profiles the server offers, user name and password. OK logs in
''' through LoginHelper; the dialog closes with OK only when the server accepted the user.
''' </summary>
Public Class LoginForm2
    Inherits Form

    Private ReadOnly ProfileLabel As New Label With {.Text = "Profile", .AutoSize = True}
    Friend ReadOnly ProfileComboBox As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly UserNameLabel As New Label With {.Text = "User name", .AutoSize = True}
    Friend ReadOnly UserNameTextBox As New TextBox
    Private ReadOnly PasswordLabel As New Label With {.Text = "Password", .AutoSize = True}
    Friend ReadOnly PasswordTextBox As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly VersionLabel As New Label With {.AutoSize = True, .ForeColor = Color.Gray}
    Friend WithEvents OkButton As New Button With {.Text = "Log in"}
    Friend WithEvents CancelLoginButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    ' Offered instead of user name and password for a profile whose login method is ExternalDelegated.
    Friend WithEvents SsoControl As SingleSignonControl

    Private _settings As SpeedConsoleAppSettings

    Public Sub New()
        Text = "ElriNor - Login"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 200)
        ProfileLabel.Location = New Point(12, 15)
        ProfileComboBox.SetBounds(100, 12, 205, 22)
        UserNameLabel.Location = New Point(12, 50)
        UserNameTextBox.SetBounds(100, 47, 205, 22)
        PasswordLabel.Location = New Point(12, 85)
        PasswordTextBox.SetBounds(100, 82, 205, 22)
        VersionLabel.Location = New Point(12, 170)
        OkButton.SetBounds(140, 125, 80, 28)
        CancelLoginButton.SetBounds(225, 125, 80, 28)
        Controls.AddRange(New Control() {ProfileLabel, ProfileComboBox, UserNameLabel, UserNameTextBox, PasswordLabel, PasswordTextBox, VersionLabel, OkButton, CancelLoginButton})
        AcceptButton = OkButton
        CancelButton = CancelLoginButton
        AddHandler ProfileComboBox.SelectedIndexChanged, AddressOf ProfileComboBox_SelectedIndexChanged
    End Sub

    Public ReadOnly Property UserPrincipal As IPrincipal
    Public ReadOnly Property Profile As ProfileItem
    Public ReadOnly Property ProfileName As String
        Get
            Return If(Profile Is Nothing, String.Empty, Profile.Name)
        End Get
    End Property

    Public Sub SetAppVersion(version As String)
        VersionLabel.Text = version
    End Sub

    ''' <summary>
    ''' Creates the service proxies of the desktop client over the given transport. A server reached
    ''' over http(s) (setting Protocol 1, the default) is served by the Web transport; only tcp keeps
    ''' the transport the build names.
    ''' </summary>
    Public Shared Sub SetupProxies(commType As IntraServiceClientType, props As IntraServiceProxyProperties)
        If New SpeedConsoleAppSettings().Protocol = 1 Then commType = IntraServiceClientType.Web
        If String.IsNullOrEmpty(props.AppInstanceName) Then props.AppInstanceName = ZenneRixWcfClient.GetInstanceName()
        IntraServiceProxyProperties.Instance = props
        props.SetDefaultElvetixWebRequestProperties()

        Dim desktopWebClient As New ElvetixDesktopWebClient()
        IntraDesktopServiceProxy.Instance = New IntraDesktopServiceProxy(Function() desktopWebClient, Function() ZenneRixWcfClient.SpeedConsole) With {.PreferredClientType = commType}
        Dim loginWebClient As New ElvetixLoginWebClient2()
        ElvetixLoginServiceProxy2.Instance = New ElvetixLoginServiceProxy2(Function() loginWebClient) With {.PreferredClientType = commType}
        ElvetixDesktopServiceWebClient.Instance = New ElvetixDesktopServiceWebClient()
    End Sub

    ''' <summary>
    ''' Points the proxies at the server of the saved settings and lists its profiles, the last used
    ''' one selected.
    ''' </summary>
    Public Sub LoadLoginForm()
        _settings = New SpeedConsoleAppSettings()
        Dim props = IntraServiceProxyProperties.Instance
        props.ServerName = _settings.Host
        props.ServerPort = _settings.Port
        props.ClientType = ZenneRixClientType.SpeedConsole
        props.ServerPrincipalName = _settings.ServerPrincipalName
        SetupProxies(Global.ElriNor.Core.BuildConfig.DefaultServerCommType, props)

        ProfileComboBox.Items.Clear()
        Try
            For Each dto In ElvetixLoginServiceProxy2.Instance.Service.GetProfiles()
                Dim item As New ProfileItem(dto)
                ProfileComboBox.Items.Add(item)
                If item.ProfileID = _settings.LastProfileUsed Then ProfileComboBox.SelectedItem = item
            Next
        Catch ex As Exception
            MessageBox.Show(Me, "The server " & props.ServerUrl.ToString() & " could not be reached: " & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ProfileComboBox.DisplayMember = "Name"
        If ProfileComboBox.SelectedIndex < 0 AndAlso ProfileComboBox.Items.Count > 0 Then ProfileComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' A profile that signs in through its identity provider (LoginMethod ExternalDelegated) gets the
    ''' single sign-on button, with the browser the profile names; any other profile the password fields.
    ''' </summary>
    Private Sub ProfileComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim item = TryCast(ProfileComboBox.SelectedItem, ProfileItem)
        Dim delegated = item IsNot Nothing AndAlso If(item.ProfileInfo.LoginMethod, 0) = Elvetix.Core.Configuration.Settings.IntraClientLoginMethods.ExternalDelegated
        If delegated AndAlso SsoControl Is Nothing Then
            SsoControl = New SingleSignonControl With {.Location = New Point(100, 40), .Size = New Size(205, 80)}
            Controls.Add(SsoControl)
        End If
        If delegated Then
            SsoControl.ClientName = IntraServiceProxyProperties.Instance.AppInstanceName
            SsoControl.ProfileID = item.ProfileID
            SsoControl.BrowserType = CType(If(item.ProfileInfo.DelegatedSsoBrowserType, 0), Elvetix.Core.Configuration.Settings.DesktopClientDelegatedSsoBrowserType)
        End If
        If SsoControl IsNot Nothing Then SsoControl.Visible = delegated
        For Each c As Control In {UserNameLabel, UserNameTextBox, PasswordLabel, PasswordTextBox, OkButton}
            c.Visible = Not delegated
        Next
    End Sub

    ''' <summary>The session the server opened for the signed-in user serves every later call, as after a password login.</summary>
    Private Sub SsoControl_SignInSuccess(sender As Object, e As EventArgs) Handles SsoControl.SignInSuccess
        Dim principal = SsoControl.UserPrincipal
        Dim props = IntraServiceProxyProperties.Instance
        props.ProfileID = SsoControl.ProfileID
        props.Username = principal.Identity.Name
        props.AccessToken = principal.ZenneRixUserIdentity.SessionId
        LoginHelper.CloseConnections()
        Threading.Thread.CurrentPrincipal = principal
        _UserPrincipal = principal
        _Profile = TryCast(ProfileComboBox.SelectedItem, ProfileItem)
        If _settings IsNot Nothing Then
            _settings.LastProfileUsed = SsoControl.ProfileID
            _settings.Save()
        End If
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Shown without an owner: the dialog may be disposed by then (Mono ends the application on an error in the browser window).</summary>
    Private Sub SsoControl_SignInFailed(sender As Object, e As EventArgs) Handles SsoControl.SignInFailed
        MessageBox.Show("The single sign-on did not complete.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Dim item = TryCast(ProfileComboBox.SelectedItem, ProfileItem)
        If item Is Nothing Then
            MessageBox.Show(Me, "Please choose a profile.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Dim props = IntraServiceProxyProperties.Instance
        props.ProfileID = item.ProfileID
        props.Username = UserNameTextBox.Text
        props.Password = PasswordTextBox.Text
        props.AccessToken = Nothing

        Cursor = Cursors.WaitCursor
        Try
            If Not LoginHelper.TryLogin(Me, props, False) Then
                PasswordTextBox.SelectAll()
                PasswordTextBox.Focus()
                Return
            End If
        Finally
            Cursor = Cursors.Default
        End Try

        _UserPrincipal = Threading.Thread.CurrentPrincipal
        _Profile = item
        If _settings IsNot Nothing Then
            _settings.LastProfileUsed = item.ProfileID
            _settings.Save()
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
