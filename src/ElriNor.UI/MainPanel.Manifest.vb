' Binds this panel to the shared AssetManifest.Current instance and keeps the panel's input
' controls in step with the manifest. InitManifest and InitializeControls subscribe handlers to
' the manifest's events. List changes then update the submit button, the enablement of asset input
' and the carriers pane caption, while property changes copy manifest values back into the
' matching controls. The advanced-relationships processor is told which controls it can focus, and
' AdvRelProcessor_FocusFieldAction routes its focus actions to those controls, flying out hidden
' dock panes first. ShowEnabledDockPanes creates and shows optional panes according to client
' settings.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Intra.Resources.Core
Partial Class MainPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only the pane keyed "Snapshot", compared case-insensitively, is handled; hiding it marks the
    ''' snapshot control as not visible, and hiding any other pane does nothing here.
    ''' </summary>
    Private Sub MainPanelDockManager_PaneHidden(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinDock.PaneHiddenEventArgs)
        If String.Equals(e.Pane.Key, "Snapshot", StringComparison.OrdinalIgnoreCase) = True Then
            _snapshotControl.IsControlVisible = False
        End If
    End Sub

    ''' <summary>
    ''' After a custom carrier is added, the receive/sort panel rebuilds its external carrier list
    ''' so that list includes the new carrier.
    ''' </summary>
    Private Sub CustomCarrierControl_CustomCarrierAdded(ByVal sender As Object, ByVal e As EventArgs)
        ReceiveSortControlPanel.InitExternalCarrierList()
    End Sub

    ''' <summary>
    ''' Each handler is removed before it is added, so calling this method again still leaves one
    ''' subscription per event instead of a second copy that would run the handler twice. In VB,
    ''' RemoveHandler for a handler that was never attached does nothing.
    ''' </summary>
    Private Sub InitManifest()
        RemoveHandler AssetManifest.Current.SubmitProgressChanged, AddressOf AssetManifest_SubmitProgressChanged
        AddHandler AssetManifest.Current.SubmitProgressChanged, AddressOf AssetManifest_SubmitProgressChanged
        RemoveHandler AssetManifest.Current.BeforeAddAssetToManifest, AddressOf AssetManifest_BeforeAddAssetToManifest
        AddHandler AssetManifest.Current.BeforeAddAssetToManifest, AddressOf AssetManifest_BeforeAddAssetToManifest
        RemoveHandler AssetManifest.Current.AddingAssetToManifest, AddressOf AssetManifest_AddingAssetToManifest
        AddHandler AssetManifest.Current.AddingAssetToManifest, AddressOf AssetManifest_AddingAssetToManifest
        RemoveHandler AssetManifest.Current.AfterAddAssetToManifest, AddressOf AssetManifest_AfterAddAssetToManifest
        AddHandler AssetManifest.Current.AfterAddAssetToManifest, AddressOf AssetManifest_AfterAddAssetToManifest

        RemoveHandler AssetManifest.Current.ModeChanged, AddressOf AssetManifest_ModeChanged
        AddHandler AssetManifest.Current.ModeChanged, AddressOf AssetManifest_ModeChanged

        RemoveHandler AssetManifest.Current.BeforeSubmitManifest, AddressOf AssetManifest_BeforeSubmitManifest
        AddHandler AssetManifest.Current.BeforeSubmitManifest, AddressOf AssetManifest_BeforeSubmitManifest
        RemoveHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
        AddHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
        ' The profile's maximum attachment size is copied into the manifest settings on every
        ' call, so a later call picks up the current profile value.
        AssetManifest.Current.Settings.MaxAttachmentSize = ZenneRixData.GetProfileSettings.SpeedConsole.MaxAttachmentSize
        ctlHistoryVars.AssignData(AssetManifest.Current)
        _tempAsset = New Asset

        ' Relationships are loaded and the processor is enabled only when the client setting is
        ' on; the FocusFieldAction handler below is attached whether or not that setting is on.
        If ZenneRixData.GetClientSettings().Main.AdvancedRelationshipsEnabled Then
            AdvRelProcessor.SetRelationships(ZenneRixData.GetAdvancedRelationships())
            AdvRelProcessor.Enabled = True
        End If
        RemoveHandler AdvRelProcessor.FocusFieldAction, AddressOf AdvRelProcessor_FocusFieldAction
        AddHandler AdvRelProcessor.FocusFieldAction, AddressOf AdvRelProcessor_FocusFieldAction
    End Sub
    ''' <summary>
    ''' Maps the field named in a focus action to the control that edits it. For ParentId, Carrier,
    ''' ItemDescription and PermId, the action's Selection is also applied to the control's text
    ''' after it gets focus. Fields not listed in a Case are ignored.
    ''' </summary>
    Private Sub AdvRelProcessor_FocusFieldAction(focusFieldAction As Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction)
        Select Case focusFieldAction.Field.Field
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.Asset
                AssetTextBox.Focus()
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.CurrentId
                MultiplePanel.FocusInput()
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.Status
                StatusComboBox.Focus()
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.ParentId
                ParentIdControl1.ParentIDTextBox.Focus()
                AdvRelProcessor.SelectText(ParentIdControl1.ParentIDTextBox, focusFieldAction.Selection)
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.Carrier
                CustomCarrierControl1.CarrierInfoComboBox.Focus()
                AdvRelProcessor.SelectText(CustomCarrierControl1.CarrierInfoComboBox, focusFieldAction.Selection)
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.ItemDescription
                If toDoControl IsNot Nothing Then
                    toDoControl.IDLookupTextBox.Focus()
                    AdvRelProcessor.SelectText(toDoControl.IDLookupTextBox, focusFieldAction.Selection)
                End If
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.PermId
                CurrentIdControl1.BaseControl.Focus()
                AdvRelProcessor.SelectText(CurrentIdControl1.BaseControl, focusFieldAction.Selection)
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.ItemVarStart
                ' VarId is read with .Value, so an action for an item var must carry a var id.
                Dim varId As Integer = focusFieldAction.Field.VarId.Value
                ' Only var ids registered in _hshItemVarControls are handled; an unknown id leaves
                ' focus unchanged.
                If _hshItemVarControls.ContainsKey(varId) Then
                    ' A docked but hidden item vars pane is flown out so the input becomes
                    ' visible; any exception from Flyout is swallowed so the focus step below
                    ' still runs.
                    If itemVarsDockableControlPane.DockAreaPane IsNot Nothing AndAlso itemVarsDockableControlPane.IsVisible = False Then
                        Try
                            itemVarsDockableControlPane.Flyout(False, True)
                        Catch ex As Exception

                        End Try
                    Else
                        itemVarsControl.Focus()
                    End If
                    Dim varControl As ItemVarControl = _hshItemVarControls(varId)
                    ' A disabled item var is not focused, although its pane may already have been
                    ' shown.
                    If varControl.ItemVarProperties.Enabled() Then
                        varControl.FocusInputControl(focusFieldAction.Selection)
                    End If
                End If
            Case Elvetix.Core.AdvancedRelationships.ActionType.FocusDesktopFieldAction.FocusFields.HistoryVarStart
                Dim varId As Integer = focusFieldAction.Field.VarId.Value
                ' Same flyout handling as for item vars, but the var id is not checked here;
                ' ctlHistoryVars receives it directly.
                If historyVarsDockableControlPane.DockAreaPane IsNot Nothing AndAlso historyVarsDockableControlPane.IsVisible = False Then
                    Try
                        historyVarsDockableControlPane.Flyout(False, True)
                    Catch ex As Exception

                    End Try
                End If
                ctlHistoryVars.FocusInputControl(varId, focusFieldAction.Selection)
        End Select

    End Sub
    ''' <summary>
    ''' The receive/sort panel is switched to the manifest's new mode each time the mode changes.
    ''' </summary>
    Private Sub AssetManifest_ModeChanged(ByVal sender As Object, ByVal e As EventArgs)
        SwitchReceiveSortPanel(AssetManifest.Current.Mode)
    End Sub
    Private Function CreateNewAsset() As Asset
        Return AssetManifest.Current.CreateNewTempAsset()
    End Function
    Private Sub PrepareForAssetEntry()

    End Sub
    ''' <summary>
    ''' Runs on every change to the manifest's list. Submitting requires at least one asset. The
    ''' carriers pane caption gets the asset count appended, for example the "carriers" text
    ''' followed by " (3)" for three assets, and only the plain text when the manifest is empty.
    ''' </summary>
    Private Sub AssetManifestCurrent_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        Dim manifest = DirectCast(sender, AssetManifest)
        SubmitButton.Enabled = manifest.Count > 0

        UpdateAssetInputEnabled()

        If carrierDockableControlPane IsNot Nothing Then
            Dim strText As String = ResourceValuesContext.Instance.GetString("carriers")
            If manifest.Count > 0 Then strText &= " (" & manifest.Count.ToString & ")"
            carrierDockableControlPane.TextTab = strText
            carrierDockableControlPane.Text = strText
        End If
    End Sub
    ''' <summary>
    ''' Copies the changed manifest property into its control by property name; property names not
    ''' listed in a Case are ignored.
    ''' </summary>
    Private Sub AssetManifest_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        Select Case e.PropertyName
            Case "AssetId"
                AssetTextBox.Text = AssetManifest.Current.AssetId

            Case "Status"
                StatusComboBox.Value = AssetManifest.Current.Status

            Case "CurrentId"
                ' A CurrentId change re-evaluates whether assets may be added and sets the asset
                ' box placeholder to match: a scan prompt when input is allowed, otherwise a
                ' prompt to enter the current id first.
                If UpdateAssetInputEnabled() Then
                    AssetTextBox.NullText = ResourceValuesContext.Instance.GetString("click_here_to_scan")
                Else
                    AssetTextBox.NullText = ResourceValuesContext.Instance.GetString("enter_currentid_first")
                End If

            Case "CustomCarrier"
                If CustomCarrierControl1 IsNot Nothing Then CustomCarrierControl1.CarrierSelectedValue = AssetManifest.Current.CustomCarrier
        End Select

    End Sub
    ''' <summary>
    ''' Reads AllowedToAddAsset once, applies it to both input panels and returns it so callers can
    ''' choose follow-up behaviour from the same value.
    ''' </summary>
    Private Function UpdateAssetInputEnabled() As Boolean
        Dim blnEnabled = AssetManifest.Current.AllowedToAddAsset
        AssetPickPanel.Enabled = blnEnabled
        MultiplePanel.Enabled = blnEnabled
        Return blnEnabled

    End Function
    ''' <summary>
    ''' Does nothing in the designer. Submit starts disabled until the list-changed handler sees at
    ''' least one asset.
    ''' </summary>
    Private Sub InitializeControls()
        If TalriTia.Core.Utils.VSHelper.IsInDesignMode = True Then Exit Sub
        SubmitButton.Enabled = False

        ' Each input is registered with the processor under the source field it represents, which
        ' lets relationship rules act on these controls.
        AdvRelProcessor.AddFocusableControl(AssetTextBox, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.Asset))
        AdvRelProcessor.AddFocusableControl(MultiplePanel.BaseControl, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.MultipleQuantity))
        AdvRelProcessor.AddFocusableControl(StatusComboBox, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.AssetStatusId))
        AdvRelProcessor.AddFocusableControl(CustomCarrierControl1.BaseControl, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.CarrierId))
        AdvRelProcessor.AddFocusableControl(ParentIdControl1.BaseControl, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.ParentId))
        AdvRelProcessor.AddFocusableControl(CurrentIdControl1.BaseControl, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.InheritedAsset))

        InitCarrierControl()

        ' These subscriptions are added without a prior RemoveHandler, unlike those in
        ' InitManifest.
        AddHandler AssetManifest.Current.ListChanged, AddressOf AssetManifestCurrent_ListChanged

        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        AddHandler AssetManifest.Current.AssetNotInToDoList, AddressOf AssetManifest_AssetNotInToDoList

        ' Item vars, history vars and flags controls are set up before the item vars themselves
        ' are initialized.
        InitItemVarsControl()
        InitHistoryVarsControl()
        InitFlagsControl()
        InitializeItemVars()

        AddHandler ReceiveSortControlPanel.RecipLocSelectionControl1.PrintRecipientLabel, AddressOf RecipLocSelectionControl_PrintRecipientLabel
        AddHandler ReceiveSortControlPanel.RecipLocSelectionControl1.AddAlert, AddressOf RecipLocSelectionControl_AddAlert
        ' The recipient and location selector's events are hooked before AssignData so that any
        ' events it raises are handled.
        ReceiveSortControlPanel.RecipLocSelectionControl1.AssignData()

        SetupLayoutManagerControls()


    End Sub
    ''' <summary>
    ''' Each optional pane is created, shown and followed by a fly-in only when its own client
    ''' setting is enabled; client settings are read again for each pane, so the four checks are
    ''' independent of one another.
    ''' </summary>
    Public Sub ShowEnabledDockPanes()
        If ZenneRixData.GetClientSettings().Main.AssetAttachmentsEnabled = True Then
            InitAssetFilesControl()
            ShowControlPane(filesDockableControlPane, False)
            MainPanelDockManager.FlyIn(False)
        End If
        If ZenneRixData.GetClientSettings().Misc.WebCameraEnabled = True Then
            InitSnapshotControl()
            ShowControlPane(snapshotDockableControlPane, False)
            MainPanelDockManager.FlyIn(False)
        End If
        If ZenneRixData.GetClientSettings().Misc.SignatureEnabled = True Then
            InitSigCaptureControl()
            ShowControlPane(sigCapDockableControlPane, False)
            MainPanelDockManager.FlyIn(False)
        End If
        If ZenneRixData.GetClientSettings().Main.ScanHistoryEnabled Then
            InitScanHistoryControl()
            ShowControlPane(scanHistoryDockableControlPane, False)
            MainPanelDockManager.FlyIn(False)
        End If
    End Sub


End Class
