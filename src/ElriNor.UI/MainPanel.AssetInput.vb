' Handles asset entry on the main panel. It registers item-var controls with the layout manager
' and fills the status combo. Enter, Tab and Ctrl+N in the asset box become adds on
' AssetManifest.Current, the shared state nearly every method here reads or writes. Around each
' add, the Before handler copies the current screen's settings into the manifest, the Adding
' handler can prompt to cancel, and the After handler reports a rejection, clears the multiple
' count and moves focus. Client-setting changes raised after Load are mirrored live into manifest
' settings, toolbar buttons and docked windows.
Imports System.ComponentModel
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core.Configuration.Providers
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Vars
Imports Elvetix.Core.Win.UI.ElvetixLayoutManager
Imports Elvetix.Labels
Imports Elvetix.Resources.Core
Imports ElriNor.Core
Imports ElriNor.DataModels

Partial Public Class MainPanel
    Inherits System.Windows.Forms.UserControl

#Region "Methods"

    ''' <summary>
    ''' Sets the tooltip of the two item-var state buttons on hover so it names what a click would
    ''' do: a checked button shows the "disable" text and an unchecked one the "enable" text. Other
    ''' tools keep their tooltips.
    ''' </summary>
    Private Sub ItemVarToolBar_MouseEnterElement(sender As Object, e As UIElementEventArgs)
        ' GetContext gives Nothing when the hovered element belongs to no tool, such as empty
        ' toolbar space, hence the early exit.
        Dim tool As ToolBase = DirectCast(e.Element.GetContext(GetType(ToolBase)), ToolBase)
        If tool Is Nothing Then Exit Sub

        Select Case tool.Key
            Case "ItemVarLookup"
                ' DirectCast assumes any tool with this key is a StateButtonTool; another tool
                ' type under the key would throw InvalidCastException.
                Dim ctl As StateButtonTool = DirectCast(tool, StateButtonTool)
                If (ctl.Checked) Then
                    tool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_disable_itemvar_lookup")
                Else
                    tool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_enable_itemvar_lookup")
                End If
            Case "ItemVarApplyType"
                Dim ctl As StateButtonTool = DirectCast(tool, StateButtonTool)
                If ctl.Checked Then
                    tool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_disable_apply_to_all_itemvars")
                Else
                    tool.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_enable_apply_to_all_itemvars")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only ItemVarControl children whose Name parses to a var id are handled. An enabled var is
    ''' registered with the layout manager under the ItemVars group, and a disabled one is hidden.
    ''' Controls whose names don't parse stay visible but unregistered.
    ''' </summary>
    Private Sub InitializeItemVars(itemVarControls As ControlCollection)
        Dim itemVars As ElvetixVarDescriptionCollection = ZenneRixData.GetItemVars()

        For Each ctl As Control In itemVarControls
            If ctl IsNot Nothing AndAlso TypeOf ctl Is ItemVarControl Then
                Dim varName As String = DirectCast(ctl, ItemVarControl).Name
                Dim id As Integer
                If ElvetixVarDescription.TryParseVarId(varName, id) Then
                    Dim varDesc As ElvetixVarDescription = itemVars.Item(id)
                    If varDesc.Enabled Then
                        Dim cid As New ElvetixControlID(ElvetixControlIDs.ItemVars, varDesc.Id)
                        Dim item As New ElvetixControl(ctl, cid)
                        ' For example, var 3 named "Weight" gets the friendly name
                        ' "Weight(ItemVar3)".
                        item.FriendlyName = varDesc.Name & "(ItemVar" & varDesc.Id.ToString() & ")"
                        ElvetixLayoutManager.Controls.Add(item)
                    Else
                        ' Disabled vars are only hidden, so they stay in the panel but never reach
                        ' the layout manager.
                        ctl.Hide()
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Scans pnlItemVars and sends any exception to LoggingHandler, so one bad var description
    ''' doesn't stop panel startup.
    ''' </summary>
    Private Sub InitializeItemVars()
        Try
            InitializeItemVars(pnlItemVars.Controls)
        Catch ex As Exception
            LoggingHandler.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the status list from ZenneRixData. When the current screen has a StatusIdList, only
    ''' those ids are shown, in that order; otherwise every row is shown in table order. The typed
    ''' text is restored at the end.
    ''' </summary>
    Private Sub InitializeStatusVars()
        Dim dt As DataTable = ZenneRixData.GetStatuses()

        ' Saved before the items are cleared so the text can be put back once the list is rebuilt.
        Dim currentText = StatusComboBox.Text

        StatusComboBox.ValueList.ValueListItems.Clear()

        Dim ids As Integer() = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).StatusIdList

        ' A missing or empty id list means no filtering.
        If ids Is Nothing OrElse ids.Length <= 0 Then
            For Each row As DataRow In dt.Rows
                Dim s As String = Convert.ToString(row("STATUSNAME"))
                StatusComboBox.ValueList.ValueListItems.Add(s, s)
            Next
        Else
            Dim dr As DataRow()
            For Each id As Integer In ids
                ' The filter reads like "ID=7". An id matching no row, or more than one, adds
                ' nothing. Order follows the ids array, so {7, 2} lists status 7 before status 2.
                dr = dt.Select("ID=" + id.ToString())
                If dr IsNot Nothing AndAlso dr.Length = 1 Then
                    Dim s As String = Convert.ToString(dr(0)("STATUSNAME"))
                    StatusComboBox.ValueList.ValueListItems.Add(s, s)
                End If
            Next
        End If
        StatusComboBox.DropDownListWidth = -1
        StatusComboBox.Text = currentText
    End Sub

    ''' <summary>
    ''' Returns False only when Text is Nothing; an empty string still returns True.
    ''' </summary>
    Private Function CheckAssetID() As Boolean
        If AssetTextBox.Text Is Nothing Then
            Return False
        End If
        Return True
    End Function

#Region "UI Actions"

    ''' <summary>
    ''' Enter always commits the box. Tab commits when there is text. Tab on an empty box generates
    ''' a unique asset only if the current screen's AutoGenerateAssetOnTabPress is set; otherwise
    ''' the key is left unhandled.
    ''' </summary>
    Private Sub AssetTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles AssetTextBox.KeyDown
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
            If e.KeyCode = Keys.Tab AndAlso AssetTextBox.TextLength <= 0 Then
                If ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).AutoGenerateAssetOnTabPress Then
                    AddUniqueAssetToManifest()
                    e.Handled = True
                End If
            Else
                ' Calls the Leave handler directly, so Enter and Tab commit exactly as leaving the
                ' box does, then marks the key handled.
                AssetTextBox_Leave(sender, New EventArgs())
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Commits the typed id. An empty id just moves focus. Otherwise the asset is added, unless the
    ''' relationship processor is busy or has already processed this id.
    ''' </summary>
    Private Sub AssetTextBox_Leave(sender As Object, e As EventArgs)
        ' Returns early while an add is already in progress, so a Leave raised during that add
        ' doesn't start a second one.
        If AssetManifest.Current.IsAddingAsset Then
            Exit Sub
        End If

        AssetManifest.Current.AssetId = AssetTextBox.Text
        If String.IsNullOrEmpty(AssetManifest.Current.AssetId) Then
            ' Focus stays where it is when the relationship processor has taken over focus.
            If Not AdvRelProcessor.IsFocusOverridden Then
                SetFocusAfterAddItemToManifest()
            End If
            Exit Sub
        End If

        If Not AdvRelProcessor.IsProcessing Then
            ' If the processor already processed this id, only its cached vars are reset and no
            ' add happens here.
            If AdvRelProcessor.ProcessedAssetID Then
                AdvRelProcessor.ResetCachedVars()
            Else
                AddAssetToManifest(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs before an add. It copies the current mode's client settings and the profile's
    ''' DecodePurolator flag into the manifest settings, so each add uses the latest values.
    ''' ProcessExtCarrierRelationship is always forced on.
    ''' </summary>
    Private Sub AssetManifest_BeforeAddAssetToManifest(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim clientSettings = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode)
        AssetManifest.Current.Settings.ModeSettings.ProhibitAssets = clientSettings.ProhibitAssets
        AssetManifest.Current.Settings.ProcessExtCarrierRelationship = True
        AssetManifest.Current.Settings.DecodePurolator = ZenneRixData.GetProfileSettings.SpeedConsole.DecodePurolator
        AssetManifest.Current.Settings.ModeSettings.CarrierRelationshipRequirement = clientSettings.CarrierRelRequirement
        AssetManifest.Current.Settings.ModeSettings.DestinationLookup = clientSettings.LookupDestinationEnabled
        AssetManifest.Current.Settings.ModeSettings.SignatureRequired = clientSettings.SignatureRequired
        AssetManifest.Current.Settings.ModeSettings.PhotoRequired = clientSettings.PhotoRequired
        AssetManifest.Current.Settings.ModeSettings.SingleItemModeEnabled = clientSettings.SingleItemModeEnabled
    End Sub

    ''' <summary>
    ''' Only the ExternalCarrierUnspecified prompt is answered. The add is cancelled unless the user
    ''' picks Yes. Any other reason leaves e.Cancel as it was.
    ''' </summary>
    Private Sub AssetManifest_AddingAssetToManifest(sender As Object, e As AddingAssetToManifestEventArgs)
        Select Case e.Reason
            Case AddAssetToManifestPromptReason.ExternalCarrierUnspecified
                Dim dr As DialogResult = MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_external_carrier_not_specified"),
                                                         "External Carrier Unspecified", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                e.Cancel = True
                If dr = DialogResult.Yes Then
                    e.Cancel = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows a message for a rejected add. Reasons not listed, including any unnamed enum value,
    ''' get a generic message with the reason's name. For every reason, the multiple count is
    ''' cleared and focus moves afterwards.
    ''' </summary>
    Private Sub AssetManifest_AfterAddAssetToManifest(sender As Object, ByVal invalidAddToManifest As InvalidManifestAddAssetReason)
        Select Case invalidAddToManifest
            Case InvalidManifestAddAssetReason.NoStatusSpecified
                MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_status_required"), ResourceValuesContext.Instance.GetString("caption_add_asset_error"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Opens the status list so the user can pick the missing status right away.
                StatusComboBox.DropDown()
            Case InvalidManifestAddAssetReason.NewItemsNotAllowed
                MessageBox.Show("New items are not allowed!", ResourceValuesContext.Instance.GetString("caption_add_asset_error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case InvalidManifestAddAssetReason.ExistingItemsNotAllowed
                MessageBox.Show("Items that already exist are not allowed!", ResourceValuesContext.Instance.GetString("caption_add_asset_error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case InvalidManifestAddAssetReason.ExternalCarrierRequired
                MessageBox.Show("You are not allowed to add this asset to the manifest because an external carrier must be specified.", ResourceValuesContext.Instance.GetString("caption_add_asset_error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' VB Select Case cases don't fall through, so these three reasons show no message at
            ' all.
            Case InvalidManifestAddAssetReason.RequiredAdvarAtWrongScreen
            Case InvalidManifestAddAssetReason.RequiredAdvarPrefix
            Case InvalidManifestAddAssetReason.ZebraLabelPrintFailed
            Case Else
                MessageBox.Show("You are not allowed to add this asset to the manifest because '" & invalidAddToManifest.ToString() & "'", ResourceValuesContext.Instance.GetString("caption_add_asset_error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

        ' Runs for every outcome, including the silent reasons, so the next add starts from a
        ' cleared multiple count.
        MultiplePanel.Clear()
        SetFocusAfterAddItemToManifest()
    End Sub

    ''' <summary>
    ''' Copies the box text into the manifest first so AddAsset runs against what the user sees,
    ''' passing the count from MultiplePanel and whether to generate a unique id.
    ''' </summary>
    Private Sub AddAssetToManifest(bGenerateUniqueAssetId As Boolean)
        Dim count As Integer = MultiplePanel.Value
        AssetManifest.Current.AssetId = AssetTextBox.Text

        AssetManifest.Current.AddAsset(count, bGenerateUniqueAssetId)
    End Sub

    ''' <summary>
    ''' Chooses where focus goes after an add or an empty commit. Each listed branch clears the
    ''' manifest's asset id. In Receive or Sort mode with a sort mode other than AssetFirst or
    ''' DestinationFirst, nothing is cleared or focused.
    ''' </summary>
    Private Sub SetFocusAfterAddItemToManifest()
        Select Case AssetManifest.Current.Mode
            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Receive
                ' Receive mode takes its order from the Sort settings group.
                Select Case ZenneRixData.GetClientSettings.Sort.SortMode
                    Case SortMode.AssetFirst
                        AssetManifest.Current.ClearAssetId()

                        AssetTextBox.Focus()

                    Case SortMode.DestinationFirst
                        AssetManifest.Current.ClearAssetId()
                        ' Locked destination goes to the asset box. Unlocked with no destination
                        ' yet goes to the destination filter. Unlocked with a destination already
                        ' set leaves focus unchanged.
                        If Not AssetManifest.Current.IsDestinationLocked Then
                            If String.IsNullOrEmpty(AssetManifest.Current.DestinationId) Then
                                ReceiveSortControlPanel.RecipLocSelectionControl1.SetFilterFocus()
                            End If
                        Else
                            AssetTextBox.Focus()
                        End If
                End Select

            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Pick
                AssetManifest.Current.ClearAssetId()
                AssetTextBox.Select()

            Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Sort
                Select Case ZenneRixData.GetClientSettings.ToDo.SortMode
                    Case SortMode.AssetFirst
                        AssetManifest.Current.ClearAssetId()

                        AssetTextBox.Focus()
                    Case SortMode.DestinationFirst
                        AssetManifest.Current.ClearAssetId()
                        ' Unlike Receive, this doesn't check DestinationId: an unlocked
                        ' destination always sends focus to the filter.
                        If Not AssetManifest.Current.IsDestinationLocked Then
                            ReceiveSortControlPanel.RecipLocSelectionControl1.SetFilterFocus()
                        Else
                            AssetTextBox.Focus()
                        End If
                End Select
            Case Else
                AssetManifest.Current.ClearAssetId()
                AssetTextBox.Select()
        End Select
    End Sub

    ''' <summary>
    ''' Public entry point for an add whose asset id is generated rather than typed.
    ''' </summary>
    Public Sub AddUniqueAssetToManifest()
        AddAssetToManifest(True)
    End Sub

    Private Sub MainPanel_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+N does nothing. SuppressKeyPress
        ' also stops the matching KeyPress.
        If e.Modifiers = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.N
                    AddUniqueAssetToManifest()
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the label print method from client settings and subscribes to setting changes so later
    ''' edits apply without reopening the panel.
    ''' </summary>
    Private Sub MainPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AllowDrop = True

        StatusPickPanel.Select()
        GalnoRel.LabelPrinter.PrintMethod = CType(ZenneRixData.GetClientSettings.Main.PreferredLabelPrintMethod, LabelPrintMethod)

        ' The cast assumes the client settings object derives from ZenneRixSettingsBase(Of
        ' ClientSettingsKey); otherwise it throws InvalidCastException.
        AddHandler CType(ZenneRixData.GetClientSettings(), ZenneRixSettingsBase(Of ClientSettingsKey)).SettingValueChanged, AddressOf ClientSettings_SettingValueChanged
    End Sub

    Private Sub ClientSettings_SettingValueChanged(sender As Object, key As ElvetixField(Of ClientSettingsKey))
        Select Case key.Field
            ' The NPIP key re-reads Main.CarrierEnabled to enable the carrier input.
            Case ClientSettingsKey.NPIP
                CustomCarrierControl1.InputEnabled = ZenneRixData.GetClientSettings.Main.CarrierEnabled

            Case ClientSettingsKey.PreferredLabelPrintMethod
                GalnoRel.LabelPrinter.PrintMethod = CType(ZenneRixData.GetClientSettings.Main.PreferredLabelPrintMethod, LabelPrintMethod)

            Case ClientSettingsKey.LookupItemVarValuesEnabled, ClientSettingsKey.ReceiveLookupItemVarValuesEnabled, ClientSettingsKey.ToDoLookupItemVarValuesEnabled
                AssetManifest.Current.Settings.LookupItemVars = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LookupItemVarValuesEnabled
                ' Keeps the toolbar button in step, so the hover tooltip matches the new setting.
                _itemVarLookupEnabledControl.Checked = AssetManifest.Current.Settings.LookupItemVars

            Case ClientSettingsKey.ApplyItemVarsToAllItemsEnabled, ClientSettingsKey.ReceiveApplyItemVarsToAllItemsEnabled, ClientSettingsKey.ToDoApplyItemVarsToAllItemsEnabled
                AssetManifest.Current.Settings.ApplyItemVarsToAllItems = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ApplyItemVarsToAllItems
                ' Keeps the toolbar button in step, so the hover tooltip matches the new setting.
                _itemVarApplyToAllControl.Checked = AssetManifest.Current.Settings.ApplyItemVarsToAllItems

            Case ClientSettingsKey.SortLookupDestinationEnabled, ClientSettingsKey.ReceiveLookupDestinationEnabled, ClientSettingsKey.ToDoLookupDestinationEnabled
                AssetManifest.Current.Settings.ModeSettings.DestinationLookup = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).LookupDestinationEnabled

            Case ClientSettingsKey.DefaultCurrentStatesEnabled, ClientSettingsKey.ReceiveDefaultCurrentStatesEnabled, ClientSettingsKey.ToDoDefaultCurrentStatesEnabled
                AssetManifest.Current.Settings.ModeSettings.DefaultCurrentId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).DefaultCurrentId

            Case ClientSettingsKey.SortParentIdEnabled, ClientSettingsKey.ReceiveParentIdEnabled, ClientSettingsKey.ToDoParentIdEnabled
                Dim parentIdEnabled As Boolean = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ParentIdEnabled
                ' Sets both the manifest's ParentId and its input control, so they can't disagree.
                AssetManifest.Current.ParentId.Enabled = parentIdEnabled
                ParentIdControl1.InputEnabled = parentIdEnabled

            Case ClientSettingsKey.SortSignatureRequired, ClientSettingsKey.ReceiveSignatureRequired, ClientSettingsKey.ToDoSignatureRequired
                AssetManifest.Current.Settings.ModeSettings.SignatureRequired = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).SignatureRequired

            Case ClientSettingsKey.SortPhotoRequired, ClientSettingsKey.ReceivePhotoRequired, ClientSettingsKey.ToDoPhotoRequired
                AssetManifest.Current.Settings.ModeSettings.PhotoRequired = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).PhotoRequired

            ' Enabling the setting opens the attachments window and disabling closes it; the three
            ' branches below follow the same pattern.
            Case ClientSettingsKey.AssetAttachmentsEnabled
                If ZenneRixData.GetClientSettings.Main.AssetAttachmentsEnabled Then
                    OpenWindow(SpeedConsoleWindows.Attachments, False)
                Else
                    CloseWindow(SpeedConsoleWindows.Attachments)
                End If

            Case ClientSettingsKey.WebCameraEnabled
                If ZenneRixData.GetClientSettings.Misc.WebCameraEnabled Then
                    OpenWindow(SpeedConsoleWindows.Snapshot, False)
                Else
                    CloseWindow(SpeedConsoleWindows.Snapshot)
                End If

            Case ClientSettingsKey.ScanHistoryEnabled
                If ZenneRixData.GetClientSettings.Main.ScanHistoryEnabled Then
                    OpenWindow(SpeedConsoleWindows.ScanHistory, False)
                Else
                    CloseWindow(SpeedConsoleWindows.ScanHistory)
                End If

            Case ClientSettingsKey.SignatureEnabled
                If ZenneRixData.GetClientSettings.Misc.SignatureEnabled Then
                    OpenWindow(SpeedConsoleWindows.Signature, False)
                Else
                    CloseWindow(SpeedConsoleWindows.Signature)
                End If

            ' Item-var keys carry VarId, and .Value throws if it is empty. Ids missing from
            ' ItemVarProperties are ignored. Changes to required flags call UpdateRequired, while
            ' changes to default values do not.
            Case ClientSettingsKey.SortItemVar
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).SortRequired = ZenneRixData.GetClientSettings.Sort.GetRequiredItemVar(key.VarId.Value)
                    Asset.ItemVarProperties(key.VarId.Value).UpdateRequired()
                End If

            Case ClientSettingsKey.ReceiveItemVar
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).ReceiveRequired = ZenneRixData.GetClientSettings.Receive.GetRequiredItemVar(key.VarId.Value)
                    Asset.ItemVarProperties(key.VarId.Value).UpdateRequired()
                End If

            Case ClientSettingsKey.SortItemVarDefault
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).SortDefaultValue = ZenneRixData.GetClientSettings.Sort.GetDefaultItemVarValue(key.VarId.Value)
                End If

            Case ClientSettingsKey.ReceiveItemVarDefault
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).ReceiveDefaultValue = ZenneRixData.GetClientSettings.Receive.GetDefaultItemVarValue(key.VarId.Value)
                End If

            Case ClientSettingsKey.ToDoItemVarDefault
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).ToDoDefaultValue = ZenneRixData.GetClientSettings.ToDo.GetDefaultItemVarValue(key.VarId.Value)
                End If

            Case ClientSettingsKey.TodoItemVar
                If Asset.ItemVarProperties.ContainsKey(key.VarId.Value) Then
                    Asset.ItemVarProperties(key.VarId.Value).ToDoRequired = ZenneRixData.GetClientSettings.ToDo.GetRequiredItemVar(key.VarId.Value)
                    Asset.ItemVarProperties(key.VarId.Value).UpdateRequired()
                End If

        End Select


    End Sub

    ''' <summary>
    ''' A click on the panel background or the mode label selects the panel itself.
    ''' </summary>
    Private Sub MainPanel_Click(sender As Object, e As EventArgs) Handles Me.Click, lblMode.Click
        Me.Select()
    End Sub

    ''' <summary>
    ''' Captures the dock layout into memory and writes all its bytes to filepath, replacing any
    ''' existing file. ToArray copies the whole buffer whatever the stream position.
    ''' </summary>
    Public Sub SaveDockLayout(filepath As String)
        Using stream As MemoryStream = ElvetixLayoutManager.CaptureDockLayout()
            stream.Position = 0
            IO.File.WriteAllBytes(filepath, stream.ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Loads the dock manager's layout from a binary file at filepath.
    ''' </summary>
    Public Sub TestLoadPaneLayout(filepath As String)
        MainPanelDockManager.LoadFromBinary(filepath)
    End Sub


    ''' <summary>
    ''' Flips AutoScroll on the item-var panel on each call; the first call, with _bToggleState
    ''' False, turns it off.
    ''' </summary>
    Public Sub TestToggle()
        If Not _bToggleState Then
            pnlItemVars.AutoScroll = False
        Else
            pnlItemVars.AutoScroll = True
        End If
        _bToggleState = Not _bToggleState
    End Sub

#End Region

#End Region

#Region "Designer Controls"

#End Region

End Class
