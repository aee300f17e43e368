' Shows a modal form for adding or editing one asset alert flag record. The shared
' ShowAddEditAssetAlertDialog builds the form and sets CanEditAssetId before Alert, which fills
' the controls or sets default dates. It then shows the form. On OK it saves the record through
' ZenneRixData.UpdateFlag and adds it to, or removes it from, the current manifest's flags
' depending on IsCurrent. OkButton_Click is the only place that copies control values into the
' record, and it does so only after validation and a date-order check pass.
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports Elvetix.Contracts.Security
Imports Elvetix.Contracts.Data.Flags
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Elvetix.Core.Win.UI

Public Class AddAssetFlagDialog2
    Private _alert As FlagRecord
    ''' <summary>
    ''' Starts True to match an editable text box, so the setter only changes ReadOnly when the
    ''' value actually differs.
    ''' </summary>
    Private _bCanEditAssetId As Boolean = True
    Private Shared _dialogIcon As System.Drawing.Icon

    Public Sub New()
        InitializeComponent()
        lblAssetId.Text = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " #:"
        Me.txtAssetId.AccessibleName = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " Number"
        Me.txtDescription.AccessibleName = "Description"
        Me.FlagStartDateTime.AccessibleName = "Flag Not Effective Until"
        Me.FlagEndDateTime.AccessibleName = "Flag Not Effective After"
        MyBase.Font = GlobalLibrary.UserFont
        ' The icon handle is made once and shared by every dialog, so opening one takes no new handle.
        If _dialogIcon Is Nothing Then _dialogIcon = System.Drawing.Icon.FromHandle(DirectCast(SharedResourceHelper.Asset_Dark_HighContrast_16x16, Bitmap).GetHicon)
        Me.Icon = _dialogIcon
        Me.UltraValidator1.ErrorAppearance = ZenneRixUiHelper.TextBoxErrorAppearance
        Me.UltraValidator1.NotificationSettings.Action = NotificationAction.ErrorIcon
        Me.UltraValidator1.ValidationTrigger = ValidationTrigger.ControlValidating
        ' The asset number is required, and both null and empty text count as missing; it is
        ' checked as the text box validates and again on OK.
        Dim assetIdValSettings As ValidationSettings = Me.UltraValidator1.GetValidationSettings(Me.txtAssetId)
        assetIdValSettings.IsRequired = True
        assetIdValSettings.EmptyValueCriteria = EmptyValueCriteria.NullOrEmptyString

        ' This is only a constructor default; the Alert setter always replaces both dates.
        Me.FlagEndDateTime.Value = Date.Now.AddDays(1) 'default to later tomorrow
        Me.FlagOwnerBox.Text = Threading.Thread.CurrentPrincipal.Identity.Name
    End Sub

    Public Property CanEditAssetId() As Boolean
        Get
            Return _bCanEditAssetId
        End Get
        Set(Value As Boolean)
            If (CanEditAssetId <> Value) Then
                _bCanEditAssetId = Value
                txtAssetId.ReadOnly = Not Value
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Alert() As FlagRecord
        Get
            Return _alert
        End Get
        Set(ByVal value As FlagRecord)
            ' Always shows the current thread user, even when editing; the record's own Owner is
            ' never shown here.
            Me.FlagOwnerBox.Text = Threading.Thread.CurrentPrincipal.Identity.Name
            If (value IsNot Nothing) Then
                Me.txtDescription.Text = value.Description
                Me.FlagStartDateTime.DateTime = value.StartDate
                Me.FlagEndDateTime.DateTime = value.EndDate
                Me.ActiveFlagBox.Checked = value.IsActive
                Me.txtAssetId.Text = value.RefId
                Me.Text = String.Format("Edit {0} Alert...", ZenneRixData.GetProfileSettings.SpeedConsole.AssetName)
            Else
                ' With no record, the range runs from today's midnight to tomorrow's midnight,
                ' exactly one day.
                Me.FlagStartDateTime.DateTime = Date.Today
                Me.FlagEndDateTime.DateTime = Date.Now.AddDays(1).Date
            End If
            ' Runs after the edit branch, so a record flagged IsNewFlag gets the "Add" title
            ' instead of the "Edit" one set above.
            If Nothing Is value OrElse value.IsNewFlag = True Then
                Me.Text = String.Format("Add {0} Alert...", ZenneRixData.GetProfileSettings.SpeedConsole.AssetName)
            End If
            _alert = value
        End Set
    End Property

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' Trimming before validation makes a whitespace-only number fail the required check.
        Me.txtAssetId.Text = Me.txtAssetId.Text.Trim()

        Dim validation = Me.UltraValidator1.Validate(False, True)

        If Not validation.IsValid Then
            ' Focus moves to the first failing control, and DialogResult is left unset, so the
            ' dialog stays open.
            validation.Errors(0).ValidationSettings.Control.Focus()
            Exit Sub
        End If
        ' Equal start and end pass this check; only a start later than the end keeps the dialog
        ' open.
        If (Me.FlagStartDateTime.DateTime > Me.FlagEndDateTime.DateTime) Then
            MessageBoxHelper.ShowErrorMessage(Me, "The alert's start date cannot be after its end date.  Please specify a valid date range.", Nothing)
        Else
            ' A new record takes its Owner from ZenneRixUserPrincipal, not from the owner text
            ' box, and starts with Id 0.
            If (_alert Is Nothing) Then
                _alert = New FlagRecord()
                _alert.Owner = ZenneRixUserPrincipal.Current.Identity.Name
                _alert.Id = 0
            End If
            _alert.Description = Me.txtDescription.Text
            _alert.StartDate = Me.FlagStartDateTime.DateTime
            _alert.EndDate = Me.FlagEndDateTime.DateTime
            _alert.IsActive = Me.ActiveFlagBox.Checked
            _alert.FlagType = FlagType.AssetAlert
            _alert.RefId = Me.txtAssetId.Text

            ' Setting DialogResult closes the modal form and makes ShowDialog return OK.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Shows the EmpID and FullName columns at positions 0 and 1, auto-sized to the visible rows.
    ''' Column keys come from the recipients table's column names.
    ''' </summary>
    Private Sub RecipientComboBox_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        e.Layout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.HeaderIcons
        With e.Layout.Bands(0)
            Dim empData = ZenneRixData.GetRecipients()

            Dim colPos = 0
            With .Columns(empData.Columns("EmpID").ColumnName)
                .Hidden = False
                .Header.Caption = "ID Number"
                .Header.VisiblePosition = colPos
                .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                colPos += 1
            End With

            With .Columns(empData.Columns("FullName").ColumnName)
                .Hidden = False
                .Header.Caption = "Name"
                .Header.VisiblePosition = colPos
                .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                colPos += 1
            End With
        End With
    End Sub

    ''' <summary>
    ''' The local record is discarded afterwards, so a record created here reaches the caller only
    ''' through the manifest flags.
    ''' </summary>
    Public Shared Function ShowAddEditAssetAlertDialog(owner As IWin32Window, bCanEditAssetId As Boolean) As Boolean
        Dim alert As FlagRecord = Nothing
        Return ShowAddEditAssetAlertDialog(owner, alert, bCanEditAssetId)
    End Function

    Public Shared Function ShowAddEditAssetAlertDialog(owner As IWin32Window, ByRef alert As FlagRecord, bCanEditAssetId As Boolean) As Boolean
        Dim dialog As New AddAssetFlagDialog2()
        dialog.StartPosition = FormStartPosition.CenterParent
        Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(dialog)
        dialog.CanEditAssetId = bCanEditAssetId
        dialog.Alert = alert
        ' Stays False on Cancel and whenever an exception is caught below.
        Dim res As Boolean


        Try
            If dialog.ShowDialog(owner) = DialogResult.OK Then
                alert = dialog.Alert
                ' Saving comes before the collection update, so a save error leaves the manifest
                ' flags unchanged.
                ZenneRixData.UpdateFlag(alert)
                'update the flag collection
                If alert.IsCurrent = True Then
                    AssetManifest.Current.Flags.Add(alert)
                Else
                    'remove
                    AssetManifest.Current.Flags.Remove(alert)
                End If
                'Return the results in the Alert ByRef parameter
                res = True
            Else
                res = False
            End If
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred updating the asset flag.")
        Finally
            ' Runs on every path, including after an error.
            dialog.Dispose()
        End Try
        Return res
    End Function

    Private Sub FlagStartDateTime_ValueChanged(sender As Object, e As EventArgs) Handles FlagStartDateTime.ValueChanged
        Dim sDate As Date = Me.FlagStartDateTime.DateTime
        Dim eDate As Date = Me.FlagEndDateTime.DateTime
        ' Pushes the end to one day after the new start. For example, a start moved to 10:00 past
        ' the end gives an end of 10:00 the next day; equal values are left alone.
        If sDate > eDate Then
            Me.FlagEndDateTime.DateTime = sDate.AddDays(1)
        End If
    End Sub
End Class
