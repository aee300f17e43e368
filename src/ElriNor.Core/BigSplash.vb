Option Explicit On
Option Strict On
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Resources

Public Class BigSplash
    ''' <summary>
    ''' Only one splash exists at a time. ShowSplashScreen creates it on demand, and
    ''' CloseSplashScreen disposes and clears it.
    ''' </summary>
    Private Shared _frmBigSplash As BigSplash
    ''' <summary>
    ''' Status text area in pixels on the fixed 500x334 picture, used by PictureBox1_Paint.
    ''' </summary>
    Private Shared ReadOnly STATUSTEXT_BOUNDS As New Rectangle(50, 128, 445, 23)
    Private _statusText As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        PictureBox1.Image = Elvetix.Core.Win.UI.SharedResourceHelper.ZenneRixDesktopSplashScreen_500x334
    End Sub

    Private Sub StatusBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Refresh()
    End Sub
    Public Property StatusText() As String
        Get
            Return _statusText
        End Get
        Set(ByVal value As String)
            ' Nothing becomes an empty string, so the getter never returns Nothing once a value
            ' has been set.
            If value Is Nothing Then
                value = String.Empty
            End If

            ' And pass it to the form:
            _statusText = value
            ' Refresh repaints at once, so the new status shows even if the caller keeps the UI
            ' thread busy afterwards.
            Me.Refresh()
        End Set
    End Property '"StatusText" (Property)


    'used for displaying the splash form
    Public Shared Sub ShowSplashScreen()
        If _frmBigSplash Is Nothing Then
            _frmBigSplash = New BigSplash()
        End If
        _frmBigSplash.Show()
    End Sub

    'use for closing the splash form
    Public Shared Sub CloseSplashScreen()
        If Not _frmBigSplash Is Nothing Then
            Try
                _frmBigSplash.Close()
                _frmBigSplash.Dispose()
            Catch ex As Exception
            Finally
                ' Cleared in Finally, so a failed Close or Dispose still lets the next
                ' ShowSplashScreen build a new form.
                _frmBigSplash = Nothing
            End Try
        End If
    End Sub

    Public Shared Sub UpdateStatus(ByVal status As String)
        ' Does nothing when no splash is open, so callers can report status at any time.
        If Not _frmBigSplash Is Nothing Then
            _frmBigSplash.StatusText = status
        End If
    End Sub

    'Need this code for showing the status message
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Using statusFont As New Font("Arial", 9, FontStyle.Regular)
            Using statusBrush As New SolidBrush(Color.Black)
                e.Graphics.DrawString(Me.StatusText, statusFont, statusBrush, STATUSTEXT_BOUNDS)
            End Using
        End Using
    End Sub
End Class
