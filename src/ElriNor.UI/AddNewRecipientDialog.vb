' A dialog that collects a new person or place recipient and hands it back as a RecipientRecord.
' The constructor adds one label and editor row for each enabled recipient variable, fills the
' type option set, and sets up the validator. Picking a type runs the RecipientType setter, which
' shows or hides the first-name editor and retitles the form. OK or Enter runs explicit
' validation; the employee ID is rejected if a recipient with it already exists. Reading Recipient
' then builds a fresh record from whatever the editors hold.
Imports Elvetix.Contracts.Data
Imports ElriNor.Core
Imports Intra
Imports Elvetix.Core
Imports Elvetix.Contracts
Imports Elvetix.Core.Win.UI
Imports Infragistics.Win

Public Partial Class AddNewRecipientDialog

   ''' <summary>
   ''' Maps each enabled recipient variable's Id to its editor. It is filled once in the constructor
   ''' and read by GenerateRecipientRecord to copy each editor's text into RecipVars.
   ''' </summary>
   Private _hshRecipVarTextBoxes As Dictionary(Of Integer, Infragistics.Win.UltraWinEditors.UltraTextEditor)

   Public Sub New()
      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      _hshRecipVarTextBoxes = New Dictionary(Of Integer, Infragistics.Win.UltraWinEditors.UltraTextEditor)
      Me.txtEmpID.AccessibleName = "Employee ID"
      Me.txtEmailAddress.AccessibleName = "Email Address"
      ' start adding all recipient vars
      '    initialize the recip vars textbox list
      Dim recipVars As Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetRecipVars()
      ' Only enabled variables take a row, so rows stay contiguous. For example, if variables 1
      ' and 3 are enabled and 2 is not, they land in rows 0 and 1.
      Dim intPositionCounter As Integer = 0
      For Each Var As Vars.ElvetixVarDescription In recipVars
         If Var.Enabled Then
            Dim txt As New Infragistics.Win.UltraWinEditors.UltraTextEditor
            txt.Name = "txtRecipVar" & Var.Id.ToString
            txt.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
            txt.NullText = Var.Name
            txt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
            ' Dictionary.Add throws if two enabled variables share an Id, so Ids must be unique.
            Me._hshRecipVarTextBoxes.Add(Var.Id, txt)
            Dim lbl As New Infragistics.Win.Misc.UltraLabel()
            lbl.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' This assignment replaces the one above, so the label ends up anchored to the right
            ' only.
            lbl.Anchor = AnchorStyles.Right
            lbl.Appearance.TextVAlign = VAlign.Middle
            lbl.Text = Var.Name & ":"
            ' Label goes in column 0 and its editor in column 1 of the same row.
            Me.layoutRecipVars.Controls.Add(lbl, 0, intPositionCounter)
            Me.layoutRecipVars.Controls.Add(txt, 1, intPositionCounter)
            intPositionCounter += 1
         End If
      Next
      ' -- End Add Recip Var Controls
      Dim oItem As Infragistics.Win.ValueListItem
      ' The item's DataValue is the enum value itself, which the RecipientType getter reads back
      ' through CheckedItem.DataValue.
      oItem = New Infragistics.Win.ValueListItem(Elvetix.Contracts.Data.Recipient.RecipientType.Person, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("person"))
      oItem.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Person_Dark_Small, SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
      Me.opRecipientType.Items.Add(oItem)
      oItem = New Infragistics.Win.ValueListItem(Elvetix.Contracts.Data.Recipient.RecipientType.Place, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("place"))
      oItem.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Place_Dark_Small, SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
      Me.opRecipientType.Items.Add(oItem)
      '====================
      ' Set up validation
      ' error appearance
      Me.UltraValidator1.ErrorAppearance = ZenneRixUiHelper.TextBoxErrorAppearance

      ' The flags are combined, so a failed validation both shows a notification box and beeps.
      Me.UltraValidator1.NotificationSettings.Action = Infragistics.Win.Misc.NotificationAction.NotificationBox Or
                                                         Infragistics.Win.Misc.NotificationAction.Beep

      ' empid - duplications not allowed
      Me.UltraValidator1.GetValidationSettings(txtEmpID).ValidationTrigger = Infragistics.Win.Misc.ValidationTrigger.Explicit

      ' The name editor is the one required field and is also checked only on explicit validation.
      With Me.UltraValidator1.GetValidationSettings(txtLastName)
         .ValidationTrigger = Infragistics.Win.Misc.ValidationTrigger.Explicit
         .IsRequired = True
         .EmptyValueCriteria = Infragistics.Win.Misc.EmptyValueCriteria.NullOnly
      End With

      ' sleight of Hand to keep RecipVars group box last on screen
      layoutRecipVars.SendToBack()
      InitResourceStrings()
   End Sub

   Private Sub InitResourceStrings()
      Me.lblType.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("type") & ":"
      Me.lblEmailAddress.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("email_address") & ":"
      Me.NameLabel.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("Name") & ":"
      Me.IDLabel.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("employee_id") & ":"
      Me.RecipVarGroupBox.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("information") & ":"
      Me.btnCancel.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("cancel")
      Me.btnOk.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("ok")
      Me.UltraFormattedLinkLabel1.Value = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("recipient_add_description")
      Me.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("add_new_recipient")
   End Sub

   ''' <summary>
   ''' Focus is set here because Focus has no effect until the form is visible.
   ''' </summary>
   Private Sub AddNewRecipientDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      Me.txtLastName.Focus()
   End Sub

   ''' <summary>
   ''' Hides/shows the FirstName textbox and sets the labels
   ''' and the form title appropriately.
   ''' </summary>
   Public Property RecipientType() As Elvetix.Contracts.Data.Recipient.RecipientType
        Get
            ' Precondition: an item must be checked, otherwise CheckedItem is Nothing and reading
            ' DataValue throws.
            Return Me.opRecipientType.CheckedItem.DataValue
        End Get
        Set(value As Elvetix.Contracts.Data.Recipient.RecipientType)
            ' Assigning opRecipientType.Value below can raise ValueChanged, whose handler sets
            ' this property again with the same value. Values other than Person and Place change
            ' nothing.
            Select Case value
                Case Elvetix.Contracts.Data.Recipient.RecipientType.Person
                    Me.txtFirstName.Visible = True
                    Me.txtLastName.NullText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_name")
                    Me.txtFirstName.NullText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("first_name")
                    Me.txtLastName.AccessibleName = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_name")
                    Me.txtFirstName.AccessibleName = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("first_name")
                    ' A person uses two columns, with last name in one and first name beside it. A
                    ' place hides first name, and the location name spans both columns to fill its
                    ' slot.
                    Me.layoutRecipInfo.SetColumnSpan(Me.txtLastName, 1)
                    Me.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("add_new_recipient") & "..."
                    Me.opRecipientType.Value = Elvetix.Contracts.Data.Recipient.RecipientType.Person
                Case Elvetix.Contracts.Data.Recipient.RecipientType.Place
                    Me.txtFirstName.Visible = False
                    Me.txtLastName.NullText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("location_name")
                    Me.txtLastName.AccessibleName = "Location Name"
                    Me.layoutRecipInfo.SetColumnSpan(Me.txtLastName, 2)
                    Me.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("add_new_location") & "..."
                    Me.opRecipientType.Value = Elvetix.Contracts.Data.Recipient.RecipientType.Place
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new record from the current editor text. The setter only reacts to
    ''' Nothing, by calling Clear; any other value is ignored.
    ''' </summary>
    Public Property Recipient As Elvetix.Contracts.Data.Recipient.RecipientRecord
        Get
            Return GenerateRecipientRecord()
        End Get
        Set(value As Elvetix.Contracts.Data.Recipient.RecipientRecord)
            If value Is Nothing Then
                Clear()
            End If
        End Set
    End Property

   Private Sub Clear()
      ' nothing for now
   End Sub

   Private Function GenerateRecipientRecord() As Elvetix.Contracts.Data.Recipient.RecipientRecord
      Dim rec As Elvetix.Contracts.Data.Recipient.RecipientRecord = New Elvetix.Contracts.Data.Recipient.RecipientRecord()
      ' The type comes from the checked option item, so the getter's precondition applies here
      ' too.
      rec.RecipientType = Me.RecipientType
      rec.EmailAddress = Me.txtEmailAddress.Text
      rec.EmpId = Me.txtEmpID.Text
      rec.RecipientType = Me.RecipientType

      rec.LastName = Me.txtLastName.Text
      rec.FirstName = Me.txtFirstName.Text
      ' A new record always starts with Download 0 and Status 1.
      rec.Download = 0
      rec.Status = 1

      ' Every enabled variable is written, even when its editor is empty; disabled variables never
      ' appear because they have no editor.
      For Each kvp As KeyValuePair(Of Integer, Infragistics.Win.UltraWinEditors.UltraTextEditor) In _hshRecipVarTextBoxes
         rec.RecipVars.SetValue(kvp.Key, kvp.Value.Text)
      Next

      Return rec
   End Function

   Private Sub opRecipientType_ValueChanged(sender As Object, e As EventArgs) Handles opRecipientType.ValueChanged
      ' DataValue is an Object, converted to the enum here before it is applied through the
      ' property setter.
      Dim rtype As Elvetix.Contracts.Data.Recipient.RecipientType = Me.opRecipientType.CheckedItem.DataValue
      Me.RecipientType = rtype
   End Sub

   Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles btnOk.Click
      ConfirmInput()
   End Sub

   Private Sub ConfirmInput()
      Dim v As Infragistics.Win.Misc.Validation
      ' Runs every rule, including the explicit ones set in the constructor, and raises Validating
      ' for each control.
      v = Me.UltraValidator1.Validate(False, True)
      If Not v.IsValid Then
         ' Focus moves to the first failing control and the dialog stays open because DialogResult
         ' is left unset.
         v.Errors(0).ValidationSettings.Control.Focus()
         Exit Sub
      End If
      ' Setting DialogResult on a modal form closes it and returns OK to the caller.
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
   End Sub

   Private Sub UltraValidator1_ValidationError(sender As Object, e As Infragistics.Win.Misc.ValidationErrorEventArgs) Handles UltraValidator1.ValidationError
   End Sub

   Private Sub UltraValidator1_Validating(sender As Object, e As Infragistics.Win.Misc.ValidatingEventArgs) Handles UltraValidator1.Validating
      ' the most important validation here is to protect against multiple recipients
      '       with the same EmpID
      ' make sure this EmpID isn't already assigned
      If Object.ReferenceEquals(e.Control, Me.txtEmpID) Then
         ' The check uses the trimmed text, but GenerateRecipientRecord stores the untrimmed text.
         ' For example, " 123 " is checked as "123" but saved with its spaces.
         Dim sTmp As String = Me.txtEmpID.Text.Trim
         ' A blank employee ID is allowed, so several recipients may be added without one.
         If String.IsNullOrEmpty(sTmp) Then
            'no validation required
            e.IsValid = True
         Else
            ' Invalid exactly when ZenneRixData reports a recipient with this ID already exists.
            e.IsValid = Not ZenneRixData.DoesRecipientExist(sTmp)
         End If
         If e.IsValid Then
            ' The editor's look is kept in step with the result, so a corrected ID drops the error
            ' appearance.
            Me.txtEmpID.ResetAppearance()
         Else
            Me.txtEmpID.Appearance = Me.UltraValidator1.ErrorAppearance
         End If
      End If
   End Sub

   Private Sub AddNewRecipientDialog_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
      ' Enter takes the same validation path as the OK button.
      If e.KeyCode = Keys.Return Then
         ConfirmInput()
      ElseIf e.KeyCode = Keys.Escape Then
         ' Escape closes the modal dialog with Cancel without validating.
         Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      End If
   End Sub

End Class
