''' <summary>
''' Asks for the name and code of a new custom carrier (IntraRuntimeHelper.ShowAddNewCustomCarrierDialog
''' adds it on the server). OK needs a name that is no carrier yet.
''' </summary>
Public Class AddCustomCarrierDialog
    Inherits Form

    ''' <summary>
    ''' The controls are created in the field initializers and placed at fixed pixel positions in
    ''' the constructor.
    ''' </summary>
    Private ReadOnly NameLabel As New Label With {.AutoSize = True}
    Private ReadOnly NameTextBox As New TextBox
    Private ReadOnly CodeLabel As New Label With {.AutoSize = True}
    Private ReadOnly CodeTextBox As New TextBox
    ''' <summary>
    ''' Declared WithEvents so the Handles clause binds the click handler. No DialogResult is set on
    ''' this button, so the dialog closes only when the handler sets DialogResult after its checks
    ''' pass.
    ''' </summary>
    Private WithEvents OkDialogButton As New Button
    ''' <summary>
    ''' Its DialogResult closes the form with Cancel and no validation. As the CancelButton, it also
    ''' handles the Esc key.
    ''' </summary>
    Private ReadOnly CancelDialogButton As New Button With {.DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = ResourceValuesContext.Instance.GetString("add_custom_carrier")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 120)
        NameLabel.Text = ResourceValuesContext.Instance.GetString("carrier")
        CodeLabel.Text = ResourceValuesContext.Instance.GetString("code")
        OkDialogButton.Text = ResourceValuesContext.Instance.GetString("ok")
        CancelDialogButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        NameLabel.Location = New Point(10, 15)
        NameTextBox.SetBounds(90, 12, 200, 22)
        CodeLabel.Location = New Point(10, 47)
        CodeTextBox.SetBounds(90, 44, 200, 22)
        OkDialogButton.SetBounds(130, 82, 75, 28)
        CancelDialogButton.SetBounds(215, 82, 75, 28)
        Controls.AddRange(New Control() {NameLabel, NameTextBox, CodeLabel, CodeTextBox, OkDialogButton, CancelDialogButton})
        ' Pressing Enter clicks OK, so it runs through the same checks as a mouse click.
        AcceptButton = OkDialogButton
        CancelButton = CancelDialogButton
    End Sub

    Public ReadOnly Property CarrierName As String
        Get
            ' The text is trimmed, so a name made only of spaces counts as empty. The trimmed
            ' value is also the one checked against existing carriers.
            Return NameTextBox.Text.Trim()
        End Get
    End Property

    Public ReadOnly Property CarrierCode As String
        Get
            Return CodeTextBox.Text.Trim()
        End Get
    End Property

    Private Sub OkDialogButton_Click(sender As Object, e As EventArgs) Handles OkDialogButton.Click
        ' With an empty name, the dialog shows a warning and stays open.
        If String.IsNullOrEmpty(CarrierName) Then
            MessageBox.Show(Me, ResourceValuesContext.Instance.GetString("carrier") & "?", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Only the name is checked for an existing carrier; the code is not validated and may be
        ' empty.
        If Global.ElriNor.Core.ZenneRixData.DoesCarrierExists(CarrierName) Then
            MessageBox.Show(Me, "The carrier '" & CarrierName & "' already exists.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Setting DialogResult on the modal form closes it with OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
