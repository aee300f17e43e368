Imports Elvetix.Contracts.Data.Flags

''' <summary>
''' Shows one alert (what it is about, its text, who set it and when it applies) and lets the user
''' edit or delete it; FlagOp tells the caller which.
''' </summary>
Public Class FlagDetailsDialog
    Inherits Form

    Private ReadOnly DetailsTextBox As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Private WithEvents EditFlagButton As New Button
    Private WithEvents DeleteFlagButton As New Button
    ''' <summary>
    ''' Its Cancel result, together with CancelButton, means Esc or Close end the dialog with FlagOp
    ''' still None.
    ''' </summary>
    Private ReadOnly CloseDialogButton As New Button With {.DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' A null alert throws before any layout is done.
    ''' </summary>
    Public Sub New(alert As FlagRecord)
        If alert Is Nothing Then Throw New ArgumentNullException(NameOf(alert))
        Text = ResourceValuesContext.Instance.GetString("alerts")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(360, 220)
        DetailsTextBox.SetBounds(10, 10, 340, 160)
        EditFlagButton.SetBounds(110, 180, 75, 28)
        DeleteFlagButton.SetBounds(190, 180, 75, 28)
        CloseDialogButton.SetBounds(275, 180, 75, 28)
        EditFlagButton.Text = ResourceValuesContext.Instance.GetString("edit")
        DeleteFlagButton.Text = ResourceValuesContext.Instance.GetString("delete")
        CloseDialogButton.Text = ResourceValuesContext.Instance.GetString("close")
        Controls.AddRange(New Control() {DetailsTextBox, EditFlagButton, DeleteFlagButton, CloseDialogButton})
        CancelButton = CloseDialogButton

        ' The text is built once, in this order: type and RefId, description, a blank line, owner,
        ' date range, active state. Later changes to the record are not shown.
        DetailsTextBox.Text = String.Join(Environment.NewLine, {
            Elvetix.Core.Utilities.EnumEx.GetDeclaredName(alert.FlagType) & ": " & alert.RefId,
            alert.Description,
            "",
            "Owner: " & alert.Owner,
            "From " & alert.StartDate.ToShortDateString() & " to " & alert.EndDate.ToShortDateString(),
            If(alert.IsActive, "Active", "Inactive")})
    End Sub

    ''' <summary>
    ''' Only Edit or a confirmed Delete change this, and both close the dialog with OK, so OK always
    ''' comes with a FlagOp other than None.
    ''' </summary>
    Public Property FlagOp As FlagOperation = FlagOperation.None

    Private Sub EditFlagButton_Click(sender As Object, e As EventArgs) Handles EditFlagButton.Click
        FlagOp = FlagOperation.Edit
        ' Setting DialogResult on a modal form closes it.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub DeleteFlagButton_Click(sender As Object, e As EventArgs) Handles DeleteFlagButton.Click
        ' Any answer other than Yes leaves the dialog open and FlagOp unchanged.
        If MessageBox.Show(Me, "Delete this alert?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        FlagOp = FlagOperation.Delete
        DialogResult = DialogResult.OK
    End Sub
End Class
