''' <summary>
''' On OK, saves the embedded options control's settings, then returns an OK dialog result.
''' </summary>
Public Class LabelDesignerPreferencesDialog

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.LabelDesignerOptions1.SaveConfiguration()
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
