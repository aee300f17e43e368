' Shows a small status form on its own background STA thread with its own message loop, leaving
' the caller's thread free. Callers start it with ShowSmallSplashScreen, push text with SetStatus
' and end it with CloseForm. These three only touch shared fields, and the form's timer polls
' those fields to refresh its label and close itself.
Imports System.Threading

Public Class SmallSplash
    Public Shared sStatus As String
    Const P_TEXT As String = "Processing..."
    Public Shared mySplashScreen As SmallSplash = Nothing
    Public Shared oThread As Thread = Nothing
    Private Shared isClosed As Boolean = False

    Public Sub New()
        ' Needed for MSFT Windows form designer support
        InitializeComponent()
        ProgressTimer.Start()
    End Sub

    Public Shared Sub ShowSmallSplashScreen()
        Try
            oThread = New Thread(New ThreadStart(AddressOf ShowForm))
            oThread.IsBackground = True
            oThread.SetApartmentState(ApartmentState.STA)
            isClosed = False
            oThread.Start()
        Catch ex As Exception

        End Try

    End Sub

    Public Shared ReadOnly Property SplashForm() As SmallSplash
        Get
            SplashForm = mySplashScreen
        End Get
    End Property

    Private Shared Sub ShowForm()
        Try
            mySplashScreen = New SmallSplash
            Application.Run(mySplashScreen)
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Sub CloseForm()
        Try
            ' The form is never closed from here; this flag makes the form close itself on its own
            ' thread at the next timer tick.
            isClosed = True
            oThread = Nothing
            mySplashScreen = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub SetStatus(ByVal newStatus As String)
        Try
            ' The prefix is joined with no space, so "Loading" becomes "Processing...Loading".
            sStatus = P_TEXT + newStatus
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick

        Try
            StatusLabel.Text = sStatus
            If isClosed = True Then
                Me.Close()
            End If
        Catch ex As Exception
            Me.Close()
        End Try

    End Sub

End Class
