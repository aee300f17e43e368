''' <summary>
''' The start-up splash of the new themes: a plain window in the theme colour with the program's
''' name and a status line. One splash exists at a time; ShowSplashScreen shows it (again) and
''' CloseSplashScreen closes it.
''' </summary>
Public Class AppStartupSplashScreen
    Inherits Form

    Private Shared _splash As AppStartupSplashScreen
    Private ReadOnly _statusLabel As New Label

    ''' <param name="image">Shown in place of the program's name when given.</param>
    Friend Sub New(ByVal backColor As Color, ByVal size As Size, Optional ByVal image As Image = Nothing)
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        Me.BackColor = backColor
        ForeColor = Color.White
        ClientSize = size
        Dim body As Control
        If image Is Nothing Then
            body = New Label With {.Text = ResourceValuesContext.Instance.GetString("app_name"), .TextAlign = ContentAlignment.MiddleCenter,
                                   .Font = New Font("Arial", 24, FontStyle.Bold)}
        Else
            body = New PictureBox With {.Image = image, .SizeMode = PictureBoxSizeMode.Zoom}
        End If
        body.Dock = DockStyle.Fill
        _statusLabel.Dock = DockStyle.Bottom
        _statusLabel.Height = 40
        _statusLabel.TextAlign = ContentAlignment.MiddleCenter
        _statusLabel.Font = New Font("Arial", 9)
        Controls.Add(body)
        Controls.Add(_statusLabel)
    End Sub

    Friend Property StatusText As String
        Get
            Return _statusLabel.Text
        End Get
        Set(value As String)
            _statusLabel.Text = value
            ' Painted at once: the start-up work keeps the UI thread busy.
            Refresh()
        End Set
    End Property

    Public Shared Sub ShowSplashScreen(ByVal backColor As Color)
        ShowSplashScreen(backColor, New Size(334, 394))
    End Sub

    Public Shared Sub ShowSplashScreen(ByVal backColor As Color, ByVal size As Size)
        If _splash Is Nothing Then
            _splash = New AppStartupSplashScreen(backColor, size)
        End If
        _splash.Show()
        _splash.Refresh()
    End Sub

    ''' <summary>Does nothing when no splash is open.</summary>
    Public Shared Sub UpdateStatus(ByVal status As String)
        If _splash IsNot Nothing Then
            _splash.StatusText = status
        End If
    End Sub

    Public Shared Sub CloseSplashScreen()
        If _splash IsNot Nothing Then
            _splash.Close()
            _splash.Dispose()
            _splash = Nothing
        End If
    End Sub

End Class
