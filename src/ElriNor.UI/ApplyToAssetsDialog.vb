Imports ElriNor.DataModels

''' <summary>
''' Asks whether a file or photo goes to the selected items of the manifest or to all of them.
''' </summary>
Public Class ApplyToAssetsDialog
    Inherits Form

    ''' <summary>
    ''' The label is docked at the top, above the fixed-position buttons.
    ''' </summary>
    Private ReadOnly PromptLabel As New Label With {.AutoSize = False, .Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleLeft}
    ''' <summary>
    ''' Yes and No stand in for the selected and all choices; PromptUser maps them to
    ''' ValueAssignmentOptions.
    ''' </summary>
    Private ReadOnly SelectedButton As New Button With {.DialogResult = DialogResult.Yes}
    Private ReadOnly AllButton As New Button With {.DialogResult = DialogResult.No}
    Private ReadOnly CancelDialogButton As New Button With {.DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = ResourceValuesContext.Instance.GetString("attach_to")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(330, 90)
        Padding = New Padding(8)
        PromptLabel.Text = ResourceValuesContext.Instance.GetString("apply_to_selected_or_all_items")
        SelectedButton.Text = ResourceValuesContext.Instance.GetString("selected_items")
        AllButton.Text = ResourceValuesContext.Instance.GetString("all_items")
        CancelDialogButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        SelectedButton.SetBounds(8, 52, 100, 28)
        AllButton.SetBounds(114, 52, 100, 28)
        CancelDialogButton.SetBounds(220, 52, 100, 28)
        Controls.AddRange(New Control() {PromptLabel, SelectedButton, AllButton, CancelDialogButton})
        ' Enter picks the selected items. Esc, or closing the window, returns Cancel.
        AcceptButton = SelectedButton
        CancelButton = CancelDialogButton
    End Sub

    ''' <summary>Selected, All, or None when the user cancels.</summary>
    Public Shared Function PromptUser() As ValueAssignmentOptions
        ' Using disposes the dialog after ShowDialog returns, because a modal form is hidden, not
        ' disposed, when it closes.
        Using dlg As New ApplyToAssetsDialog()
            ' The active form is passed as owner, so CenterParent places the dialog over it.
            Select Case dlg.ShowDialog(Form.ActiveForm)
                Case DialogResult.Yes
                    Return ValueAssignmentOptions.Selected
                Case DialogResult.No
                    Return ValueAssignmentOptions.All
                ' Any other result, including Cancel from Esc or the close box, maps to None,
                ' which callers treat as no choice.
                Case Else
                    Return ValueAssignmentOptions.None
            End Select
        End Using
    End Function
End Class
