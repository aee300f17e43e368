Imports Elvetix.Core.Win.UI

''' <summary>
''' The splash of the classic themes while the program starts and connects. It closes itself once
''' the program's first window (the login dialog or the main window) takes input.
''' </summary>
Public NotInheritable Class ConnectingToServerSplashScreen

    Public Enum SplashScreenType
        IntraLogo
    End Enum

    Private Shared _splash As AppStartupSplashScreen

    Private Sub New()
    End Sub

    Public Shared Sub Show(ByVal type As SplashScreenType)
        If _splash IsNot Nothing Then
            Return
        End If
        ' IntraLogo: the program's logo picture.
        _splash = New AppStartupSplashScreen(Color.White, New Size(500, 334), SharedResourceHelper.ZenneRixDesktopSplashScreen_500x334)
        _splash.ForeColor = Color.Black
        _splash.Show()
        _splash.StatusText = "Connecting..."
        AddHandler Application.Idle, AddressOf CloseSplash
    End Sub

    Private Shared Sub CloseSplash(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf CloseSplash
        If _splash IsNot Nothing Then
            _splash.Close()
            _splash.Dispose()
            _splash = Nothing
        End If
    End Sub

End Class
