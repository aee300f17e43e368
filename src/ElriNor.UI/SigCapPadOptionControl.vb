' Shows a signature pad with a sensitivity track bar and localized labels. The owning page sets
' SigCapPadSensitivity first and then calls UpdateSigCap to restart the pad.
Imports Intra.Resources.Core
Imports ElriNor.Core

Public Class SigCapPadOptionControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitResourceStrings()

    End Sub

    Private Sub InitResourceStrings()
        SigSensLabel.Text = ResourceValuesContext.Instance.GetString("signature_sensitivity") & ":"
        LessLabel.Text = ResourceValuesContext.Instance.GetString("less")
        MoreLabel.Text = ResourceValuesContext.Instance.GetString("more")
        TestAreaGroupBox.Text = ResourceValuesContext.Instance.GetString("title_test_area")
    End Sub

    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateSigCap()
    End Sub

    ''' <summary>
    ''' The value is stored directly in the track bar, so setting a value outside its Minimum to
    ''' Maximum range throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Property SigCapPadSensitivity() As Integer
        Get
            Return SigSensTrackBar.Value
        End Get
        Set(ByVal value As Integer)
            SigSensTrackBar.Value = value
        End Set
    End Property

    Public Sub UpdateSigCap()
        ' Turns the tablet off and then back on. Exceptions from these calls are logged here
        ' rather than raised to the caller.
        Try
            SignatureCaptureControl1.SetTabletState(False)
            SignatureCaptureControl1.SetTabletState(True)
            Dim enabl = SignatureCaptureControl1.SigCapPadEnabled
        Catch ex As Exception
            LoggingHandler.HandleError(ex)
        End Try
    End Sub
End Class
