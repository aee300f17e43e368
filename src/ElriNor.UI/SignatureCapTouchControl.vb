' Dialog form that captures a handwritten signature on a touch pad and hands it back to the caller
' as an image. OK and Clear start disabled and are enabled only after the pad reports its first
' completed stroke. Clear turns them off again. OK closes the dialog with an OK result only when
' the pad holds a signature. After that, the caller renders the signature at a chosen size through
' CreateBitmap.
Imports System.ComponentModel
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core

Public Class SignatureCapTouchControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ZenneRixUiHelper.ApplyControlTheme(Me)

        ' Add any initialization after the InitializeComponent() call.
        TouchSignatureControl1.BackColor = Color.White
        TouchSignatureControl1.PenColor = Color.Black

        TouchSignatureControl1.AcquireSigEnabled = True
        ' Both buttons stay off until AfterFirstStrokeCompleted fires, so an empty pad cannot be
        ' confirmed or cleared.
        btnOK.Enabled = False
        btnClear.Enabled = False

        btnOK.Text = ResourceValuesContext.Instance.GetString("ok")
        btnClear.Text = ResourceValuesContext.Instance.GetString("clear")
        btnCancel.Text = ResourceValuesContext.Instance.GetString("cancel")
    End Sub

    Public Sub SetItemCount(count As Integer)
        ' The count is wrapped in bold tags and passed as the argument of the localized caption
        ' text.
        lblCaption.Value = ResourceValuesContext.Instance.GetString("sig_caption_sign_count", $"<b>{count}</b>")
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If TouchSignatureControl1.HasSignature = False Then
            MessageBox.Show("You must sign first before confirming.", "Sign First", MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Setting DialogResult on a modal form closes it, and the caller's ShowDialog returns OK.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub TouchSignatureControl1_AfterFirstStrokeCompleted(sender As Object, e As EventArgs) _
        Handles TouchSignatureControl1.AfterFirstStrokeCompleted
        btnOK.Enabled = True
        btnClear.Enabled = True
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        TouchSignatureControl1.Clear()
        ' This returns the buttons to their starting state, and the next first stroke enables them
        ' again.
        btnOK.Enabled = False
        btnClear.Enabled = False
    End Sub

    Function CreateBitmap(sz As Size) As Image
        ' The signature is always drawn on a white background at the size the caller asks for.
        Return TouchSignatureControl1.CreateBitmap(Color.White, sz)
    End Function
End Class
