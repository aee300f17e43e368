' Shows a reconnect prompt whose auto button announces a countdown, starting a one-second timer
' when the form loads and stopping and disposing it when the form closes. The exit button cancels
' the dialog and shuts down the application.
Imports CslaIntraSystem.CslaClasses
Imports System.Windows.Forms

Public Class ReconnectDialog

    ''' <summary>
    ''' ReconTime is the same 60-second span as rTime, in milliseconds (60 × 1000 = 60000).
    ''' </summary>
    Dim ReconTime As Integer = 60000
    Dim ReconCurrTime As Integer = 0
    Dim rTime As Integer = 60
    Private KeepAliveInterval As Integer = 1000
    Private KeepAliveTimerStarted As Boolean = False
    Private WithEvents KeepAliveTimer As System.Windows.Forms.Timer

    Private Sub InitializeKeepAliveTimer()
        'Creating the Keep Alive Timer 
        Me.KeepAliveTimer = New Timer()
        Me.KeepAliveTimer.Interval = KeepAliveInterval
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent so the shared user font replaces the designer's font.
        Me.Font = GlobalLibrary.UserFont

    End Sub

    Private Sub ReconnectDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AutoButton.Text = "Auto Reconnect in " & rTime & " second(s)"
        Me.KeepAliveTimer = New Timer()
        Me.KeepAliveTimer.Interval = KeepAliveInterval
        Me.KeepAliveTimer.Start()
    End Sub

    Private Sub ReconnectDialog_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Skips cleanup when no timer was created.
        If Me.KeepAliveTimer IsNot Nothing Then
            Me.KeepAliveTimer.Stop()
            Me.KeepAliveTimer.Dispose()
            Me.KeepAliveTimer = Nothing
        End If
    End Sub

    Private Sub ExitAppButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitAppButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Application.ExitThread()
        Application.Exit()
    End Sub
End Class
