Imports TalriTia.Camera.Win.Controls

''' <summary>
''' Runs the live preview of one WebcamControl. A camera serves one preview at a time, so starting
''' a preview first stops the one another manager is running.
''' </summary>
Public Class WebCamPreviewManager
    Private Shared _running As WebCamPreviewManager
    Private ReadOnly _control As WebcamControl

    Public Sub New(control As WebcamControl)
        _control = control
    End Sub

    Public Sub Start()
        If _running IsNot Nothing AndAlso _running IsNot Me Then _running.Stop()
        If Not _control.HasCamera OrElse _control.IsPreviewRunning Then Return
        _control.StartPreview()
        _running = Me
    End Sub

    Public Sub [Stop]()
        If _control.IsPreviewRunning Then _control.StopPreview()
        If _running Is Me Then _running = Nothing
    End Sub
End Class
