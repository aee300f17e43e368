' Asks the user for a name under which to save a search, and offers the names of existing saved
' searches as suggestions in the name box. The caller sets the existing records and an optional
' starting name, shows the dialog, and reads back the trimmed name after an OK result. Clicking OK
' and pressing Enter run the same checks: an empty name is rejected, and reusing an existing name
' needs confirmation to overwrite.
Imports System.Text
Imports System.Windows.Forms
Imports Infragistics.Win.Misc
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Resources.Core

Public Class SaveSearchDialog

#Region "Construction"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Infragistic's IGFocusNavigation requires all controls to have AccessibleNames (instead of AccessibleDescriptions)
        Me.txtSearchName.AccessibleName = "Search Name"

        ' The texts come from the resource context and are written onto controls, so this must run
        ' after InitializeComponent.
        InitResourceStrings()
    End Sub


    Private Sub InitResourceStrings()
        Me.btnCancel.Text = ResourceValuesContext.Instance.GetString("cancel")
        Me.btnOK.Text = ResourceValuesContext.Instance.GetString("ok")
        Me.UltraFormattedLinkLabel1.Value = ResourceValuesContext.Instance.GetString("msg_saved_search_name")

        Me.Text = ResourceValuesContext.Instance.GetString("save_search")
    End Sub
#End Region

#Region "Properties"
    Private _lsExistingRecords As List(Of SearchCriteriaRecord) = Nothing
    Public Property ExistingSavedSearchNames() As List(Of SearchCriteriaRecord)
        Get
            Return _lsExistingRecords
        End Get
        Set(value As List(Of SearchCriteriaRecord))

            ' The suggestions are cleared before the null check, so assigning Nothing leaves no
            ' items in the dropdown.
            Me.txtSearchName.ValueList.ValueListItems.Clear()
            If value Is Nothing Then
                _lsExistingRecords = Nothing
                Return
            End If

            _lsExistingRecords = value
            For Each record As SearchCriteriaRecord In value
                Me.txtSearchName.ValueList.ValueListItems.Add(record.Name, record.Name)
            Next
        End Set
    End Property

    Public Property SearchName() As String
        Get
            ' Trimming means a name made only of spaces reads as empty and is rejected on OK.
            Return Me.txtSearchName.Text.Trim()
        End Get
        Set(value As String)
            Me.txtSearchName.Text = value
        End Set
    End Property

#End Region

    Private Function IsExistingSavedSearch(name As String) As Boolean
        Dim list As List(Of SearchCriteriaRecord) = Me.ExistingSavedSearchNames
        If list Is Nothing Then Return False

        For Each rec As SearchCriteriaRecord In list
            ' The match ignores case under the current culture, so "Weekly" matches an existing
            ' "weekly".
            If String.Equals(rec.Name, name, StringComparison.CurrentCultureIgnoreCase) Then Return True
        Next

        Return False
    End Function
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim sSearchName As String = SearchName
        If String.IsNullOrEmpty(sSearchName) Then
            MessageBox.Show("You must specify a valid search name.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        End If

        If IsExistingSavedSearch(sSearchName) Then
            ' Button2 makes No the default, so a stray Enter keeps the existing search.
            Dim dr As DialogResult = MessageBox.Show("A saved search with the name '" + sSearchName + "' already exists.  " + Environment.NewLine + Environment.NewLine + "Would you like to overwrite it?", "Overwrite Search?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.No Then
                Me.txtSearchName.Focus()
                Return
            End If
        End If

        ' The result is set only after every check passes, so a failed check leaves the dialog
        ' open.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub txtSearchName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchName.KeyDown
        If e.KeyCode = Keys.Enter Then btnOK_Click(btnOK, EventArgs.Empty)
    End Sub
End Class
