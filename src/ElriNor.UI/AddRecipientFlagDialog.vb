' A dialog for adding or editing a person/place alert, held as a FlagRecord.
' ShowAddEditRecipientAlertDialog builds the dialog, fills its controls through Alert, and sets
' CanEditRecipient and LazyLoadRecips before showing it. On Load, lazy mode swaps the recipient
' combo for a read-only text editor whose search button fills _empId. OK checks the input, copies
' the controls into _alert and closes the dialog. The shared method then saves the record and adds
' it to, or removes it from, the manifest's flag list. SelectedRecipientId resolves the recipient
' by preferring _empId over the combo value.
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Contracts.Security
Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Core.Win.UI
Imports ElriNor.DataModels

Partial Public Class AddRecipientFlagDialog

    ''' <summary>
    ''' Created on the first construction and then held for the process; every dialog's Icon refers
    ''' to this same instance.
    ''' </summary>
    Private Shared _dialogIcon As Drawing.Icon

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Accessible names give screen readers a spoken label for each input.
        Me.cboRecipient.AccessibleName = "Recipient or Location"
        Me.txtDescription.AccessibleName = "Description"
        Me.FlagStartDateTime.AccessibleName = "Flag Not Effective Until"
        Me.FlagEndDateTime.AccessibleName = "Flag Not Effective After"

        Me.Font = ElriNor.Core.GlobalLibrary.UserFont

        ' New columns load hidden, so only the two columns that InitializeLayout unhides appear in
        ' the dropdown.
        Me.cboRecipient.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Me.cboRecipient.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

        ' The icon handle is made once and shared by every dialog, so opening one takes no new handle.
        If _dialogIcon Is Nothing Then _dialogIcon = Drawing.Icon.FromHandle(DirectCast(SharedResourceHelper.Flag_Recipient_Small, Bitmap).GetHicon())
        Me.Icon = _dialogIcon

        ' FullName is what the user sees and EmpID is the value, so cboRecipient.Value holds the
        ' EmpID that SelectedRecipientId returns.
        Dim table = ElriNor.Core.ZenneRixData.GetRecipients()
        Me.cboRecipient.DataSource = table
        Me.cboRecipient.DisplayMember = table.Columns("FullName").ColumnName
        Me.cboRecipient.ValueMember = table.Columns("EmpID").ColumnName

        ' The end date defaults to this time tomorrow. For example, opened at 10:00 on day D, it
        ' shows 10:00 on D+1, so the start ≤ end check passes unless the start is moved past it.
        Me.FlagEndDateTime.Value = DateTime.Now.AddDays(1)

        Me.FlagOwnerBox.Text = Threading.Thread.CurrentPrincipal.Identity.Name

    End Sub

    ''' <summary>
    ''' Only the Load handler reads this, so it must be set before the form is shown.
    ''' </summary>
    Public Property LazyLoadRecips() As Boolean = False

    Private _bCanEditRecipient As Boolean = True

    ''' <summary>
    ''' The combo's ReadOnly always mirrors the negation. The default is True, so assigning False
    ''' always takes effect.
    ''' </summary>
    Public Property CanEditRecipient() As Boolean
        Get
            Return _bCanEditRecipient
        End Get
        Set(value As Boolean)
            If Me.CanEditRecipient <> value Then
                _bCanEditRecipient = value
                Me.cboRecipient.ReadOnly = Not value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the recipient picked through the lazy-mode search. When it is non-empty,
    ''' SelectedRecipientId uses it instead of the combo.
    ''' </summary>
    Private _empId As String = Nothing

    ''' <summary>
    ''' Hidden from designer serialization, so the runtime record is never written into designer
    ''' code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Alert() As FlagRecord
        Get
            Return _alert
        End Get
        Set
            ' A non-null record fills the controls. It gets the "Edit" title unless its IsNewFlag
            ' is set, which switches back to "Add". The same instance is stored, so OK changes the
            ' caller's object.
            Me.FlagOwnerBox.Text = Threading.Thread.CurrentPrincipal.Identity.Name

            If Value IsNot Nothing Then
                Me.txtDescription.Text = Value.Description
                Me.FlagStartDateTime.DateTime = Value.StartDate
                Me.FlagEndDateTime.DateTime = Value.EndDate
                Me.ActiveFlagBox.Checked = Value.IsActive
                Me.cboRecipient.Value = Value.RefId

                Me.Text = "Edit Person/Place Alert..."
            End If

            If Value Is Nothing OrElse Value.IsNewFlag Then
                Me.Text = "Add Person/Place Alert..."
            End If

            _alert = Value
        End Set
    End Property

    Private _alert As FlagRecord

    ''' <summary>
    ''' Each check that fails shows a message and returns without setting DialogResult, so the
    ''' dialog stays open for correction.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If Not Me.IsRecipientSelected Then
            ElriNor.Core.MessageBoxHelper.ShowErrorMessage(Me, "You must select a person/place for this alert to apply to.", Nothing)
            Exit Sub
        End If

        ' Equal start and end times are accepted.
        If Me.FlagStartDateTime.DateTime > Me.FlagEndDateTime.DateTime Then
            ElriNor.Core.MessageBoxHelper.ShowErrorMessage(Me, "The alert's start date cannot be after its end date.  Please specify a valid date range.", Nothing)
            Exit Sub
        End If

        ' With no record supplied, a new one is built with Id 0 and the current principal's name
        ' as Owner.
        If _alert Is Nothing Then
            _alert = New FlagRecord()
            _alert.Owner = ZenneRixUserPrincipal.Current.Identity.Name
            _alert.Id = 0
        End If

        _alert.Description = Me.txtDescription.Text
        _alert.StartDate = Me.FlagStartDateTime.DateTime
        _alert.EndDate = Me.FlagEndDateTime.DateTime
        _alert.IsActive = Me.ActiveFlagBox.Checked
        ' The flag type is always PersonLocation, whatever the record held before.
        _alert.FlagType = FlagType.PersonLocation
        _alert.RefId = SelectedRecipientId

        ' Setting DialogResult closes the modal dialog and makes ShowDialog return OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' The recipient table is fetched again only to resolve column names. EmpID ("ID Number") is
    ''' shown first and FullName ("Name") second, each auto-sized to the visible rows.
    ''' </summary>
    Private Sub RecipientComboBox_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboRecipient.InitializeLayout
        e.Layout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.HeaderIcons

        Dim band = e.Layout.Bands(0)

        Dim customers = ElriNor.Core.ZenneRixData.GetRecipients()

        Dim columnIndex = 0

        Dim empIdColumn = band.Columns(customers.Columns("EmpID").ColumnName)
        empIdColumn.Hidden = False
        empIdColumn.Header.Caption = "ID Number"
        empIdColumn.Header.VisiblePosition = columnIndex
        empIdColumn.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
        columnIndex += 1

        Dim fullNameColumn = band.Columns(customers.Columns("FullName").ColumnName)
        fullNameColumn.Hidden = False
        fullNameColumn.Header.Caption = "Name"
        fullNameColumn.Header.VisiblePosition = columnIndex
        fullNameColumn.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
        columnIndex += 1
    End Sub

    ''' <summary>
    ''' Returns True only when OK was pressed and the save and the manifest update both finished.
    ''' Any exception is reported and yields False. When a record is passed in, dialog.Alert is that
    ''' same instance.
    ''' </summary>
    Public Shared Function ShowAddEditRecipientAlertDialog(ByVal owner As IWin32Window,
                                                           ByVal alert As FlagRecord,
                                                           ByVal bCanEditRecipId As Boolean
                                                          ) As Boolean
        Dim dialog As New AddRecipientFlagDialog()
        dialog.Alert = alert
        dialog.StartPosition = FormStartPosition.CenterParent
        ZenneRixUiHelper.ApplyControlTheme(dialog)
        dialog.CanEditRecipient = bCanEditRecipId
        ' This is set before ShowDialog because the Load handler reads it.
        dialog.LazyLoadRecips = ElriNor.Core.ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled

        Try
            If dialog.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
                alert = dialog.Alert
                ElriNor.Core.ZenneRixData.UpdateFlag(alert)

                ' Keeps the manifest's in-memory flag list in step with the saved record's
                ' IsCurrent.
                If alert.IsCurrent Then
                    AssetManifest.Current.Flags.Add(alert)
                Else
                    AssetManifest.Current.Flags.Remove(alert)
                End If
                Return True
            End If
        Catch ex As Exception
            ElriNor.Core.LoggingHandler.DisplayAndHandleError(ex, "An error occurred updating the recipient flag.")
        Finally
            ' Runs on OK, on cancel and on error alike.
            dialog.Dispose()
        End Try
        Return False
    End Function

    Private Sub AddRecipientFlagDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' With no record supplied, the recipient dropdown opens at once so the user can pick.
        If Me.Alert Is Nothing Then
            Me.cboRecipient.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
        End If
    End Sub

    ''' <summary>
    ''' Picks the combo's icon by recipient type. An unknown id or any other type gets the generic
    ''' recipient/location image, and SelectImage chooses between the normal and high-contrast
    ''' versions.
    ''' </summary>
    Private Sub RecipientComboBox_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboRecipient.ValueChanged
        If Me.IsRecipientSelected Then
            Dim recip = ElriNor.Core.ZenneRixData.GetRecipientRecord(SelectedRecipientId)
            Dim image As Image = Nothing

            If recip Is Nothing Then
                image = ZenneRixUiHelper.SelectImage(
                        SharedResourceHelper.RecipLoc_Dark_Small,
                        SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
            Else
                Select Case recip.RecipientType
                    Case RecipientType.Place
                        image = ZenneRixUiHelper.SelectImage(
                            SharedResourceHelper.Recip_Place_Dark_Small,
                            SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
                    Case RecipientType.Person
                        image = ZenneRixUiHelper.SelectImage(
                            SharedResourceHelper.Recip_Person_Dark_Small,
                            SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
                    Case Else
                        image = ZenneRixUiHelper.SelectImage(
                            SharedResourceHelper.RecipLoc_Dark_Small,
                            SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
                End Select
            End If

            Me.cboRecipient.Appearance.Image = image
        Else
            ' Clearing the selection also clears the icon.
            Me.cboRecipient.Appearance.Image = Nothing
        End If
    End Sub

    Private Sub AddRecipientFlagDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' In lazy mode the combo leaves the form, but the object stays alive, and
        ' SelectedRecipientId still falls back to its value when no search result is stored.
        If Me.LazyLoadRecips Then
            Dim textbox As New Infragistics.Win.UltraWinEditors.UltraTextEditor()
            textbox.ReadOnly = True
            textbox.Dock = DockStyle.Fill

            Dim searchButton As New Infragistics.Win.UltraWinEditors.EditorButton("search")
            searchButton.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
            ' As the combo is read-only, the search is offered only where the recipient may change.
            searchButton.Visible = Me.CanEditRecipient
            textbox.ButtonsRight.Add(searchButton)

            AddHandler searchButton.Click, Sub(sender2, e2)
                                               Using dialog As New RecipientLocationSelectorForm
                                                   dialog.Text = "Select a Recipient..."
                                                   If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                                       Dim empId = dialog.ctlRecipLocSelector.SelectedEmpID
                                                       Dim fullName = dialog.ctlRecipLocSelector.SelectedFullName

                                                       ' Storing the id makes SelectedRecipientId return it
                                                       ' ahead of the combo value; the text editor shows
                                                       ' only the name.
                                                       _empId = empId
                                                       textbox.Text = fullName
                                                   End If
                                               End Using
                                           End Sub

            ' The text editor takes the combo's place in the same parent and fills it through
            ' DockStyle.Fill.
            Dim parentContainer = Me.cboRecipient.Parent
            parentContainer.Controls.Remove(Me.cboRecipient)
            parentContainer.Controls.Add(textbox)
        End If
    End Sub

    Private ReadOnly Property IsRecipientSelected As Boolean
        Get
            ' Both Nothing and an empty string count as no selection.
            Return Not String.IsNullOrEmpty(SelectedRecipientId)
        End Get
    End Property

    Private Property SelectedRecipientId As String
        Get
            ' For example, if _empId is "E17", the getter returns "E17" whatever the combo holds.
            ' If _empId is empty and the combo Value is Nothing, Convert.ToString gives an empty
            ' string.
            If Not String.IsNullOrEmpty(_empId) Then
                Return _empId
            Else
                Return Convert.ToString(Me.cboRecipient.Value)
            End If
        End Get
        Set(value As String)
            ' The setter writes only the combo; _empId is left unchanged.
            Me.cboRecipient.Value = value
        End Set
    End Property

End Class
