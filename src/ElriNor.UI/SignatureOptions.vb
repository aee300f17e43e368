' Lets the user turn signature capture on and, while it is on, shows a SigCapPadOptionControl
' below the checkbox for setting sensitivity. The CheckedChanged handler builds the child control
' when the box is checked and removes and disposes it when the box is cleared. As a result, the
' field holds a control only while the pad is shown. SaveConfiguration writes the flag, and writes
' the sensitivity only if the child control exists.
Imports Intra.Resources.Core
Imports ElriNor.Core

Public Class SignatureOptions
    Inherits ElriNor.UI.BaseOption

    Private ctlSigCapOptions As SigCapPadOptionControl = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Font = Core.GlobalLibrary.UserFont
        InitializeOptionSettings()
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        EnableSignatureCaptureCheckBox.Text = ResourceValuesContext.Instance.GetString("enable_signature_capture")
    End Sub


    Private Sub InitializeOptionSettings()
        ' This is skipped in the designer. A stored True fires CheckedChanged here, so the pad
        ' control is built during construction.
        If Not TalriTia.Core.Utils.VSHelper.IsInDesignMode Then
            EnableSignatureCaptureCheckBox.Checked = ZenneRixData.GetClientSettings().Misc.SignatureEnabled
        End If

    End Sub

    Private Sub EnableSignatureCaptureCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableSignatureCaptureCheckBox.CheckedChanged
        If EnableSignatureCaptureCheckBox.Checked AndAlso ctlSigCapOptions Is Nothing Then
            Try
                InitSigCapPadControl()
            Catch ex As Exception
                ' Clearing the box runs this handler again. If the failure happened after the
                ' field was assigned, the ElseIf branch then removes and disposes the partly built
                ' control.
                EnableSignatureCaptureCheckBox.Checked = False
                LoggingHandler.DisplayAndHandleError(ex, "Unable to load the signature capture pad.")
            End Try
        ElseIf Not ctlSigCapOptions Is Nothing Then
            Me.Controls.Remove(ctlSigCapOptions)
            ctlSigCapOptions.Dispose()
            ctlSigCapOptions = Nothing
        End If
    End Sub

    Private Sub InitSigCapPadControl()
        If ctlSigCapOptions Is Nothing Then
            ctlSigCapOptions = New SigCapPadOptionControl()
            ' Places the control 4 pixels below the checkbox.
            ctlSigCapOptions.Top = EnableSignatureCaptureCheckBox.Bottom + 4
            ctlSigCapOptions.Font = Me.Font
            Me.Controls.Add(ctlSigCapOptions)
            ' A stored value outside the track bar's range throws here, and the CheckedChanged
            ' handler then clears the box.
            ctlSigCapOptions.SigCapPadSensitivity = ZenneRixData.GetClientSettings().Misc.SignatureSensitivity
            ctlSigCapOptions.UpdateSigCap()

        End If
    End Sub

    Public Sub SaveConfiguration()
        ZenneRixData.GetClientSettings().Misc.SignatureEnabled = EnableSignatureCaptureCheckBox.Checked

        If Not ctlSigCapOptions Is Nothing Then
            ZenneRixData.GetClientSettings().Misc.SignatureSensitivity = ctlSigCapOptions.SigCapPadSensitivity
        End If
    End Sub
End Class
