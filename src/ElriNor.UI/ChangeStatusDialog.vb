''' <summary>
''' Lets the user pick a new status name from the statuses loaded from the data layer, and accepts
''' only a non-blank choice. The constructor fills the combo box and sets localized captions. OK
''' validates the Status text and only then sets DialogResult to OK, so the caller can check that
''' result before reading Status.
''' </summary>
Public Class ChangeStatusDialog
    Inherits System.Windows.Forms.Form

#Region " Constructors "
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Set after InitializeComponent so the user's font replaces the designer font.
        Me.Font = Core.GlobalLibrary.UserFont


        Dim dt As DataTable = Core.ZenneRixData.GetStatuses()
        For Each row As DataRow In dt.Rows
            ' Only the name column is kept, and Convert.ToString turns a DBNull name into an empty
            ' string.
            NewStatusComboBox.Items.Add(Convert.ToString(row("StatusName")))
        Next


        InitResourceStrings()
    End Sub
#End Region

#Region " Methods "
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub InitResourceStrings()
        lblDescription.Text = Intra.Resources.Core.ResourceValuesContext.Instance().GetString(
            "msg_changestatus_instructions")
        OkButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance().GetString("ok")
        CancelButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance().GetString("cancel")
        Me.Text = Intra.Resources.Core.ResourceValuesContext.Instance().GetString("caption_change_status") & "..."
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles OkButton.Click
        ' A whitespace-only entry such as "  " trims to "" and is rejected.
        If String.IsNullOrEmpty(Me.Status.Trim()) Then
            MessageBox.Show("You must select a valid Status.",
                            "Invalid Status",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
            NewStatusComboBox.Focus()
            ' Reopens the list so the user sees the valid choices.
            NewStatusComboBox.DropDown()
            Return
        Else
            ' The failure branch returns without setting DialogResult, so the form stays open
            ' until a valid status is chosen.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
#End Region

#Region " Properties "
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Property Status() As String
        Get
            Return NewStatusComboBox.Text
        End Get
        Set(ByVal Value As String)
            ' Assigning Status writes the combo text directly, which can preselect a status before
            ' the dialog is shown.
            NewStatusComboBox.Text = Value
        End Set
    End Property

#End Region
End Class
