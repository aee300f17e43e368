' Runs the panel's side of submitting and printing a manifest, using the shared
' AssetManifest.Current, the per-screen client settings and the label printer. Submission starts
' in the submit button handler and passes through a pre-submit check, progress updates and a
' post-submit handler. The pre-submit check can cancel the submit. It also copies report and label
' settings into the manifest before the manifest runs its submit. Progress events create and
' update a modal-looking progress form, which the post-submit handler closes and disposes along
' with clearing the panels. Label printing for previous manifests, recipients and default-label
' selection share CheckIfDefaultLabelSet and the LabelPrinter state.
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Contracts.Data
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports ElriNor.UI.Signature
Imports Elvetix.Contracts.Data.Assets
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Labels
Imports GalnoRel
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Core.AdvancedRelationships
Imports Elvetix.Core.AdvancedRelationships.Desktop.Conditions
Imports Elvetix.Core.AdvancedRelationships.Desktop
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Win.UI.IntraLayoutManager

Partial Public Class MainPanel
    Inherits System.Windows.Forms.UserControl

#Region "Events / Handlers"

    ''' <summary>
    ''' Handles the manifest's cancellable pre-submit event. Setting e.Cancel to True stops the
    ''' submit. Leaving it False lets the manifest submit with the settings copied in below.
    ''' </summary>
    Private Sub AssetManifest_BeforeSubmitManifest(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            ' An advanced relationship can veto the submit by returning a value that parses as a
            ' Boolean False. For example, "False" cancels, while "True", "abc" or Nothing let the
            ' submit continue. Errors from this check are reported and do not stop the submit.
            If (AdvRelProcessor.CheckIntraEventTrigger(EventTriggerType.BeforeSubmit)) Then
                Dim returnVal As String = AdvRelProcessor.ReturnValue
                If (returnVal IsNot Nothing) Then
                    Dim newVal As Boolean = True
                    If ((Boolean.TryParse(returnVal, newVal)) AndAlso (newVal = False)) Then
                        e.Cancel = True
                        Return
                    End If
                End If
            End If

        Catch ex As Exception
            Elvetix.Core.Win.UI.ErrorHandler.DisplayAndHandleError(ex, "An error occurred processing an advanced relationship after submit")
        End Try

        Try

            ' Save the signature if specified
            If ctlSigCapture IsNot Nothing Then
                ' The signature image is stored on the manifest before CanSubmit runs, so a
                ' required signature drawn on the tablet counts toward the check.
                If sigCapControl.HasSignature Then
                    AssetManifest.Current.Signature = sigCapControl.GetImage
                End If
            End If

            ' Defaults to cancelling, so every reason other than None, including the Case Else
            ' fallback, blocks the submit after showing its message.
            Dim cancelSubmit As Boolean = True
            Select Case AssetManifest.Current.CanSubmit()

                Case InvalidManifestSubmitReason.None
                    cancelSubmit = False

                Case InvalidManifestSubmitReason.NoAssets
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_no_assets_to_process"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("information"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Case InvalidManifestSubmitReason.NoRecipientOrLocation
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_recipient_required"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Case InvalidManifestSubmitReason.MissingRequiredItemVar
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_itemvar_required"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case InvalidManifestSubmitReason.MissingRequiredSignature
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_signature_required"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case InvalidManifestSubmitReason.MissingRequiredPhoto
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_photo_required"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                Case Else
                    MessageBox.Show(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_cannot_submit_manifest"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Select
            ' The result of the CanSubmit check is written to e.Cancel here. Only the
            ' purchase-order prompt and the catch block below can still change it to True.
            e.Cancel = cancelSubmit

            If cancelSubmit Then Return

            ' Check if there are no items received on this order and prompt is turned on in settings
            If AssetManifest.Current.PurchaseOrder IsNot Nothing AndAlso AssetManifest.Current.PurchaseOrder.Count > 0 AndAlso ZenneRixData.GetClientSettings.Main.PoPromptWhenNoItemsReceived AndAlso Not AssetManifest.Current.PurchaseOrder.HasQuantitiesReceived Then
                If MessageBox.Show("You have zero items received on this Order." & Environment.NewLine & Environment.NewLine & "Are you sure you want to continue?", "No Items Received", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The current mode's report settings are copied from the per-screen client settings
            ' into the manifest, so the submit uses the latest configuration.
            AssetManifest.Current.Settings.ModeSettings.ManifestReportEnabled = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportEnabled
            AssetManifest.Current.Settings.ModeSettings.AlternateManifestReportId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).AlternateManifestReportId
            AssetManifest.Current.Settings.ModeSettings.ManifestReportExportFormat = CType(ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportFormat, ReportExportFormatType)

            AssetManifest.Current.Settings.ManifestReportFormat = CType(ZenneRixData.GetClientSettings.Main.ReportExportFormat, ReportExportFormatType)

            'Load header/footer labels
            AssetManifest.Current.Settings.GetModeSettings(DesktopClientProcessType.Receive).PrintLabelSettings.Enabled = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Receive).PrintLabelEnabled
            AssetManifest.Current.Settings.GetModeSettings(DesktopClientProcessType.Sort).PrintLabelSettings.Enabled = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Sort).PrintLabelEnabled
            AssetManifest.Current.Settings.GetModeSettings(DesktopClientProcessType.ToDo).PrintLabelSettings.Enabled = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.ToDo).PrintLabelEnabled
            With AssetManifest.Current.Settings.GetModeSettings(AssetManifest.Current.Mode).PrintLabelSettings
                If .Enabled Then
                    .PrinterName = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LabelPrinter
                    ' CheckIfDefaultLabelSet may show a prompt and a dialog mid-submit. A Nothing
                    ' result becomes 0. For example, a per-screen LabelId of 5 gives 5, a header-
                    ' or footer-only setup gives 0, and a declined prompt gives Nothing, which
                    ' becomes 0.
                    .LabelId = If(CheckIfDefaultLabelSet(), 0)
                    .Copies = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).NumberOfLabelCopies
                    .HeaderLabelId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).HeaderLabelId
                    .FooterLabelId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).FooterLabelId
                End If
            End With

        Catch ex As Exception
            ' Any failure while preparing cancels the submit, so a partly prepared manifest is not
            ' sent.
            e.Cancel = True
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred attempting to submit the manifest.")
        End Try

    End Sub

    ''' <summary>
    ''' Handles the end of a submit, whatever the outcome. Only a successful submit resets the
    ''' signature, recipients and status. Every outcome clears the entry panels, closes the progress
    ''' form, restores focus and fires the AfterSubmit trigger.
    ''' </summary>
    Private Sub AssetManifest_ManifestSubmitted(ByVal sender As Object, ByVal e As ManifestSubmittedEventArgs)

        Select Case e.SubmitError

            Case SubmitErrorReason.None
                If sigCapControl IsNot Nothing Then
                    sigCapControl.ClearTablet()
                End If
                ' Clear recipients if setting is turned on
                If ZenneRixData.GetClientSettings.Main.ClearRecipientsAfterSubmitManifest Then
                    Me.ReceiveSortControlPanel.RecipLocSelectionControl1.Clear()
                End If

                ' The status combo is reset only when the screen has a non-empty default status;
                ' otherwise the last chosen status stays.
                Dim newVal As String = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultStatus
                If Not String.IsNullOrEmpty(newVal) Then
                    Me.StatusComboBox.Value = newVal
                End If

            Case SubmitErrorReason.ServiceException
                MessageBoxHelper.ShowErrorMessage(Me, "A communication error occurred uploading an asset attachment.  Please try again.", Nothing)

            Case SubmitErrorReason.Exception
                MessageBoxHelper.ShowErrorMessage(Me, "An error occurred uploading an asset attachment.  Please try again.", Nothing)

            Case SubmitErrorReason.FailedSubmit
                MessageBoxHelper.ShowErrorMessage(Me, "An error occurred submitting your assets.  Please try again.", Nothing)

            Case Else
                MessageBoxHelper.ShowErrorMessage(Me, "An unknown error occurred submitting your assets.  Please try again.", Nothing)

        End Select


        ' These clears run after both success and failure, so data from a failed submit is not
        ' kept in the panels.
        ReceiveSortControlPanel.ClearAllData()
        MultiplePanel.Clear()

        ' The form is created by AssetManifest_SubmitProgressChanged. Setting the field to Nothing
        ' lets the next submit create a fresh one and stops later progress events from updating a
        ' disposed form.
        If frmSubmittingManifest IsNot Nothing Then
            frmSubmittingManifest.Close()
            frmSubmittingManifest.Dispose()
            frmSubmittingManifest = Nothing
        End If

        SetInitialFocus()

        Try

            ' The Boolean result is ignored here. Unlike BeforeSubmit, this trigger cannot change
            ' the outcome.
            AdvRelProcessor.CheckIntraEventTrigger(EventTriggerType.AfterSubmit)

        Catch ex As Exception
            Elvetix.Core.Win.UI.ErrorHandler.DisplayAndHandleError(ex, "An error occurred processing an advanced relationship after submit")
        End Try
    End Sub

    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        ' The submit itself is started by the helper. The handlers above are reached through the
        ' manifest's events, not from here.
        IntraRuntimeHelper.SubmitManifest()
    End Sub

    ''' <summary>
    ''' Receives progress events from the submitting AssetManifest, passed as sender. The form is
    ''' created on the parent-manifest step, and each event sets the bar to TotalIndex out of
    ''' TotalCount.
    ''' </summary>
    Private Sub AssetManifest_SubmitProgressChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim parent As AssetManifest = CType(sender, AssetManifest)
            If parent.SubmitContext.Action = SubmitActionProgress.SubmittingParentManifest Then
                frmSubmittingManifest = New SubmitManifestProgressForm
                frmSubmittingManifest.Owner = Me.ParentForm
                frmSubmittingManifest.Minimum = 0
                frmSubmittingManifest.Maximum = parent.SubmitContext.TotalCount
                frmSubmittingManifest.ProgressText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("submitting_manifest") & "..."
                ' Centers the form on the parent form's bounds. For example, Left 100 and Width
                ' 800 with a form 300 wide gives x = 100 + (800 - 300) \ 2 = 350.
                frmSubmittingManifest.Location = _
                  New Point(Me.ParentForm.Bounds.Left + (Me.ParentForm.Bounds.Width - frmSubmittingManifest.Width) \ 2, _
                            Me.ParentForm.Bounds.Top + (Me.ParentForm.Bounds.Height - frmSubmittingManifest.Height) \ 2)
                frmSubmittingManifest.Show()
                ' DoEvents lets the newly shown form paint before the submit continues on the UI
                ' thread. The 500 ms pause keeps it visible for at least that long.
                Application.DoEvents()
                System.Threading.Thread.Sleep(500)
            End If

            ' Progress events that arrive before the parent-manifest step, or after the form was
            ' closed, have no form to update and are ignored.
            If frmSubmittingManifest Is Nothing Then Return

            Select Case parent.SubmitContext.Action

                Case SubmitActionProgress.SubmittingSubAsset
                    ' SubIndex and SubCount give the position within the current group of
                    ' sub-assets, for example "(2 / 5)". TotalIndex below drives the overall bar.
                    frmSubmittingManifest.ProgressText = String.Format(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("submitting_asset") & " ({0} / {1})", parent.SubmitContext.SubIndex, parent.SubmitContext.SubCount)

                Case SubmitActionProgress.PrintingSubAssetLabel
                    frmSubmittingManifest.ProgressText = String.Format(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("printing_label") & " ({0} / {1})", parent.SubmitContext.SubIndex, parent.SubmitContext.SubCount)

                Case SubmitActionProgress.RenderingManifestReport
                    frmSubmittingManifest.ProgressText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("running_manifest_report") & "..."

                Case SubmitActionProgress.RenderingManifestReportFromService
                    frmSubmittingManifest.ProgressText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("running_manifest_report") & "..."

            End Select

            frmSubmittingManifest.Value = parent.SubmitContext.TotalIndex

        Catch
            ' Don't interrupt anything
        End Try

    End Sub

    ''' <summary>
    ''' Discards everything on the panel after confirmation. Advanced relationship processing is
    ''' paused for the whole clear. The Finally block resumes it even when the user answers No and
    ''' Exit Sub leaves early.
    ''' </summary>
    Private Sub ClearAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllButton.Click
        Try

            AdvRelProcessor.PauseProcessing()


            If HasAssets() Then
                If MessageBox.Show("There are items that have not been submitted and will be discarded." & Environment.NewLine & Environment.NewLine & "Would you like to discard the items and continue?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If

            AssetManifest.Current.ClearAssetId()

            ' A locked carrier control keeps its value across clears.
            If CustomCarrierControl1.IsLocked = False Then
                CustomCarrierControl1.Clear()
            End If

            MultiplePanel.Clear()

            'Removes all assets
            AssetManifest.Current.Clear()
            'Removes selected assets (note: it's possible for no assets to be selected = nothing to clear)
            AssetManifest.Current.ClearSelected()

            ReceiveSortControlPanel.RecipLocSelectionControl1.Clear()

            'Clear the signature tablet
            If sigCapControl IsNot Nothing Then
                sigCapControl.ClearTablet()
            End If

            ' Same default-status reset as after a successful submit; an empty setting leaves the
            ' combo unchanged.
            Dim newVal As String = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultStatus
            If Not String.IsNullOrEmpty(newVal) Then
                Me.StatusComboBox.Value = newVal
            End If

            SetInitialFocus()

        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred clearing the fields.")
        Finally
            AdvRelProcessor.ResumeProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' Prints a label for the recipient currently selected in the recipient/location control.
    ''' PrintRecipientLabel returns at once when none is selected.
    ''' </summary>
    Private Sub RecipLocSelectionControl_PrintRecipientLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintRecipientLabel(ReceiveSortControlPanel.RecipLocSelectionControl1.SelectedRecipient)
    End Sub

    Private Sub RecipLocSelectionControl_AddAlert(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IntraRuntimeHelper.ShowAddRecipientAlertDialog(Me, _
          ReceiveSortControlPanel.RecipLocSelectionControl1.SelectedRecipientEmpId)
    End Sub

    Private Sub ReceiveSortToolbarsManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs)

        ' Only AddItemFlag and DeleteSelected act. The other listed keys, and any unlisted key, do
        ' nothing.
        Select Case CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key
            Case "LockTable"
            Case "RefreshTable"
            Case "AddItemFlag"
                IntraRuntimeHelper.ShowAddAssetAlertDialog(Me, ReceiveSortControlPanel.GetCurrentAssetID)
            Case "DeleteSelected"
                AssetManifest.Current.DeleteSelectedAssets()
            Case "SetCurrPhoto"

        End Select

    End Sub


    ''' <summary>
    ''' Prints one label per record of the previous manifest for the given mode. Printer and copies
    ''' come from the Receive or Sort settings of the current mode. In any other mode the printer
    ''' name stays Nothing and copies stay 0.
    ''' </summary>
    Public Sub PrintPreviousManifest(ByVal manifestMode As DesktopClientProcessType)

        Dim headerData As AssetRecord() = AssetManifest.Current.GetPreviousManifest(manifestMode)
        If headerData IsNot Nothing AndAlso headerData.Length > 0 Then

            Dim printerName As String = Nothing
            Dim lblCopies As Integer
            Select Case AssetManifest.Current.Mode
                Case DesktopClientProcessType.Receive
                    printerName = ZenneRixData.GetClientSettings.Receive.LabelPrinter
                    lblCopies = ZenneRixData.GetClientSettings.Receive.NumberOfLabelCopies

                Case DesktopClientProcessType.Sort
                    printerName = ZenneRixData.GetClientSettings.Sort.LabelPrinter
                    lblCopies = ZenneRixData.GetClientSettings.Sort.NumberOfLabelCopies
            End Select

            ' A header- or footer-only setup yields 0, which is passed to LoadLabel as is. Nothing
            ' skips printing entirely.
            Dim defaultLabelId As Integer? = CheckIfDefaultLabelSet()
            If defaultLabelId.HasValue Then
                LabelPrinter.LoadLabel(defaultLabelId.Value)
                LabelPrinter.PrinterName = printerName
                LabelPrinter.NumCopies = lblCopies
                ' Each label gets its 1-based position and the total. For example, 3 records print
                ' as 1 of 3, 2 of 3 and 3 of 3.
                For i As Integer = 0 To headerData.Length - 1
                    LabelPrinter.PrintLabel(LabelPrinter.GetAssetLabelValues(headerData(i), (i + 1), headerData.Length))
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints a single copy of the label for the last record of the previous manifest. The printer
    ''' is chosen by the current mode, like PrintPreviousManifest.
    ''' </summary>
    Public Sub PrintLastManifestLabel(ByVal manifestMode As DesktopClientProcessType)
        Dim lastMan As AssetRecord()
        lastMan = AssetManifest.Current.GetPreviousManifest(manifestMode)
        If lastMan.Length > 0 Then

            Dim printerName As String = Nothing
            Select Case AssetManifest.Current.Mode

                Case DesktopClientProcessType.Receive
                    printerName = ZenneRixData.GetClientSettings.Receive.LabelPrinter

                Case DesktopClientProcessType.Sort
                    printerName = ZenneRixData.GetClientSettings.Sort.LabelPrinter

            End Select

            Dim defaultLabelId As Integer? = CheckIfDefaultLabelSet()
            If defaultLabelId.HasValue Then
                LabelPrinter.LoadLabel(defaultLabelId.Value)
                LabelPrinter.PrinterName = printerName
                LabelPrinter.NumCopies = 1

                ' The last record keeps its position in the full manifest. For example, 4 records
                ' print record index 3 labelled 4 of 4.
                Dim pos As Integer = lastMan.Length - 1
                LabelPrinter.PrintLabel(LabelPrinter.GetAssetLabelValues(lastMan(pos), (pos + 1), lastMan.Length))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves which label to use for the current screen. A configured LabelId wins. A header or
    ''' footer label alone returns 0. Otherwise the user is asked to pick one, and a declined prompt
    ''' or a cancelled dialog returns Nothing.
    ''' </summary>
    Private Function CheckIfDefaultLabelSet() As Integer?
        Dim filterScreenName As String = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ScreenName
        Dim labelID As Integer? = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LabelId
        If labelID.HasValue Then
            Return labelID
        ElseIf ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).HeaderLabelId.HasValue Then
            Return 0
        ElseIf ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).FooterLabelId.HasValue Then
            Return 0
        Else
            Dim msg As String = "You do not have a " & filterScreenName & " label selected.  You must do so in order to print a label." & Environment.NewLine & Environment.NewLine &
                "Would you like to select a " & filterScreenName & " label now?"
            If MessageBox.Show(Me, msg, filterScreenName & " Label", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                Using dlg As New GalnoRel.LabelDialog
                    dlg.StartPosition = FormStartPosition.CenterParent
                    Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(dlg)
                    dlg.ShowSetAsDefaultLabel = True
                    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Dim lab As Elvetix.Contracts.Data.Labels.LabelRecord = dlg.LabelRecord
                        ' Saving the choice into the per-screen settings means later calls return
                        ' it directly without prompting again.
                        If dlg.SetAsDefaultLabel Then
                            ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LabelId = lab.Id
                        End If
                        Return lab.Id
                    End If
                End Using

            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Prints one copy of a recipient label. With no default recipient label set, the user can pick
    ''' one, print with it, and then choose whether to save it as the default.
    ''' </summary>
    Private Sub PrintRecipientLabel(ByVal recip As RecipientRecord)

        ' This exit happens before the Try, so LabelPrinter.Close is not called when there is no
        ' recipient.
        If recip Is Nothing Then Exit Sub

        Try
            ' Label values are built before any dialog, so the recipient printed is the one passed
            ' in even if the selection changes during the prompts.
            Dim vals As Dictionary(Of LabelField, Object) = LabelPrinter.GetRecipientLabelValues(recip)
            LabelPrinter.PrinterName = ZenneRixData.GetClientSettings.Misc.RecipientLabelPrinter
            LabelPrinter.NumCopies = 1
            Dim labId As Integer? = ZenneRixData.GetClientSettings().Misc.RecipientLabelId
            If Not labId.HasValue Then
                Dim msg As String = "You do not have a Recipient label selected.  You must do so in order to print a Recipient label." & Environment.NewLine & Environment.NewLine & _
                  "Would you like to select a Recipient label now?"
                If MessageBox.Show(Me, msg, "Recipient Label", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim lab As Elvetix.Contracts.Data.Labels.LabelRecord = IntraRuntimeHelper.ShowLabelSelectionDialog(Me)
                    If lab IsNot Nothing Then
                        LabelPrinter.LoadLabel(lab.Id)
                        LabelPrinter.PrintLabel(vals)
                        ' The default is offered only after the label has printed, so declining
                        ' still prints this once.
                        msg = "Would you like to set the label '" & lab.Name & "' as the default Recipient label?"
                        If MessageBox.Show(Me, msg, "Default Recipient Label", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ZenneRixData.GetClientSettings.Misc.RecipientLabelId = lab.Id
                        End If
                    End If
                End If
            Else
                LabelPrinter.LoadLabel(labId.Value)
                LabelPrinter.PrintLabel(vals)
            End If
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, Me, "An error occurred trying to print a recipient label.", "Print Error")
        Finally
            ' Runs on every path inside the Try, including a declined prompt, a cancelled
            ' selection or an error, so the printer is closed after each attempt.
            LabelPrinter.Close()
        End Try

    End Sub

#End Region

#Region " FOID Pictures "

    Private Sub DoLayout()
    End Sub
#End Region


    ''' <summary>
    ''' Saves the panel layout under the mode in _prevManifestMode, the mode being left rather than
    ''' the one being entered. Modes other than the three listed store nothing.
    ''' </summary>
    Private Sub StoreCurrentLayout()
        Select Case _prevManifestMode
            Case DesktopClientProcessType.Receive
                Dim settings As LayoutCaptureSettings = IntraLayoutManager.GetAllCaptureSettings
                ' The Receive layout is captured without the top main grid and the
                ' signature/location splitter, so those two keep their own sizes when the layout
                ' is restored.
                settings.GridSettings.Remove(GridID.MainGridTop)
                settings.SplitterSettings.Remove(SplitterControlID.SignatureLocationSplitter)
                IntraLayoutManager.ReceiveLayout = IntraLayoutManager.CaptureLayout(settings)
            Case DesktopClientProcessType.Sort
                IntraLayoutManager.SortLayout = IntraLayoutManager.CaptureLayout(IntraLayoutManager.GetAllCaptureSettings)
            Case DesktopClientProcessType.ToDo
                IntraLayoutManager.ToDoLayout = IntraLayoutManager.CaptureLayout(IntraLayoutManager.GetAllCaptureSettings)
        End Select
    End Sub

End Class
