''' <summary>
''' A dialog around RecipientLocationSelectorControl: choose a recipient or location (double-click or
''' OK), or, with AllowPrinting, print their labels from its context menu.
''' </summary>
Public Class RecipientLocationSelectorForm
    Inherits Form

    Friend WithEvents ctlRecipLocSelector As New RecipientLocationSelectorControl()
    ''' <summary>
    ''' It has no DialogResult of its own, so its Click handler can refuse an empty choice and keep
    ''' the dialog open.
    ''' </summary>
    Private WithEvents OkDialogButton As New Button With {.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    ''' <summary>
    ''' Its DialogResult is Cancel, so a click closes a modal dialog without a handler.
    ''' </summary>
    Private ReadOnly CancelDialogButton As New Button With {.DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New()
        ShowInTaskbar = False
        MinimizeBox = False
        ClientSize = New Size(640, 420)
        ' The selector takes the top 380 of the 420 client pixels, and the buttons sit below it at
        ' y 388. The selector is anchored on all sides and the buttons bottom-right, so that gap
        ' stays as the form resizes.
        ctlRecipLocSelector.SetBounds(0, 0, 640, 380)
        ctlRecipLocSelector.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom
        OkDialogButton.SetBounds(470, 388, 80, 26)
        CancelDialogButton.SetBounds(555, 388, 80, 26)
        OkDialogButton.Text = ResourceValuesContext.Instance.GetString("ok")
        CancelDialogButton.Text = ResourceValuesContext.Instance.GetString("cancel")
        Controls.AddRange(New Control() {ctlRecipLocSelector, OkDialogButton, CancelDialogButton})
        AcceptButton = OkDialogButton
        CancelButton = CancelDialogButton
    End Sub

    Public Property AllowPrinting As Boolean
        Get
            Return ctlRecipLocSelector.AllowPrinting
        End Get
        Set(value As Boolean)
            ctlRecipLocSelector.AllowPrinting = value
        End Set
    End Property

    Public ReadOnly Property SelectedEmpID As String
        Get
            Return ctlRecipLocSelector.SelectedEmpID
        End Get
    End Property

    Public ReadOnly Property SelectedFullName As String
        Get
            Return ctlRecipLocSelector.SelectedFullName
        End Get
    End Property

    Private Sub RecipientLocationSelectorForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The data is loaded on Load, before the first show, and the name filter then takes focus
        ' so typing starts there.
        ctlRecipLocSelector.AssignData()
        ctlRecipLocSelector.FocusRecipNameFilter()
    End Sub

    Private Sub OkDialogButton_Click(sender As Object, e As EventArgs) Handles OkDialogButton.Click
        If String.IsNullOrEmpty(SelectedEmpID) Then Return
        DialogResult = DialogResult.OK
        ' Setting DialogResult closes a modal form by itself; a modeless one must be closed here.
        If Not Modal Then Close()
    End Sub

    Private Sub ctlRecipLocSelector_CellDoubleClicked(sender As Object, e As EventArgs) Handles ctlRecipLocSelector.CellDoubleClicked
        ' A double-click goes through the same empty-selection check as OK.
        OkDialogButton.PerformClick()
    End Sub
End Class
