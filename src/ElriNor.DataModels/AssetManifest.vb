Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.Configuration.Settings
Imports ElriNor.Core

''' <summary>
''' The items being received, sorted or done on the current screen, and what goes with them until
''' the manifest is submitted: the entry fields (id, status, destination, owner, current id,
''' carrier, parent id, multiples), history variables, signature, photos, files and alerts. Each
''' entered id is processed by the server (ProcessNewAsset) before it joins the manifest; Submit
''' sends every item (UpdateAsset), its files, the purchase order, and then AfterSubmitManifest.
''' </summary>
Public Class AssetManifest
    Inherits BindingList(Of Asset)
    Implements INotifyPropertyChanged

    Private Shared _current As AssetManifest

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Public Event ModeChanged(sender As Object, e As EventArgs)
    Public Event ModeChangeError(sender As Object, e As CannotSwitchManifestModeReason)
    Public Event BeforeAddAssetToManifest(sender As Object, e As CancelEventArgs)
    Public Event AddingAssetToManifest(sender As Object, e As AddingAssetToManifestEventArgs)
    Public Event AfterAddAssetToManifest(sender As Object, reason As InvalidManifestAddAssetReason)
    Public Event AssetNotInToDoList(sender As Object, e As CancelEventArgs)
    Public Event AssetRemoved(sender As Object, e As AssetCollectionModifiedEventArgs)
    Public Event BeforeSubmitManifest(sender As Object, e As CancelEventArgs)
    Public Event SubmitProgressChanged(sender As Object, e As EventArgs)
    Public Event ManifestSubmitted(sender As Object, e As ManifestSubmittedEventArgs)

    Private _mode As DesktopClientProcessType
    Private _state As ManifestState
    Private _assetId, _status, _currentId, _destinationId, _ownerId, _customCarrier, _customCarrierCode As String
    Private _multiplesCount As Integer?
    Private _bDestinationLocked As Boolean
    Private _activeAsset As Asset
    Private _currentPhoto As AssetPhoto
    Private _purchaseOrder As PurchaseOrder
    Private _previousManifests As New Dictionary(Of DesktopClientProcessType, AssetRecord())

    Public Sub New()
        Settings = New ManifestSettings(Me)
        ParentId = New ParentIdModel(Me)
        HistoryVars = New HistoryVarCollection()
        Flags = New FlagCollection()
        ToDos = New ToDos(Me)
    End Sub

#Region "Current manifest"

    Public Shared ReadOnly Property Current As AssetManifest
        Get
            If _current Is Nothing Then _current = New AssetManifest()
            Return _current
        End Get
    End Property

    ''' <summary>
    ''' Drops the current manifest and its items; the next Current is a new, empty one.
    ''' </summary>
    Public Shared Sub DisposeCurrentManifest()
        If _current IsNot Nothing Then _current.Clear()
        _current = Nothing
    End Sub

#End Region

#Region "Entry fields"

    Public ReadOnly Property Settings As ManifestSettings
    Public ReadOnly Property ParentId As ParentIdModel
    Public ReadOnly Property HistoryVars As HistoryVarCollection
    Public ReadOnly Property Flags As FlagCollection
    Public ReadOnly Property ToDos As ToDos
    Public ReadOnly Property AllFiles As New AssetFileCollection()
    Public ReadOnly Property SelectedFiles As New AssetFileCollection()
    Public ReadOnly Property SubmittedAssetHistory As New SubmittedAssetHistoryCollection()
    Public ReadOnly Property SubmitContext As New ManifestSubmitContext()
    Private _signature As Image
    ''' <summary>SignatureTouchViewControl shows the signature when this raises "Signature".</summary>
    Public Property Signature As Image
        Get
            Return _signature
        End Get
        Set(value As Image)
            If Not Object.ReferenceEquals(value, _signature) Then
                _signature = value
                OnPropertyChanged("Signature")
            End If
        End Set
    End Property
    Public Property IsCustomCarrierLocked As Boolean
    Public Property CustomRecipient As Elvetix.Contracts.Data.Recipient.RecipientRecord
    Public Property IsAssetSelectionChanging As Boolean

    ''' <summary>
    ''' A new id for every manifest, given to each item and to the server after submit.
    ''' </summary>
    Public Property ManifestId As String = Guid.NewGuid().ToString()

    Public Property Mode As DesktopClientProcessType
        Get
            Return _mode
        End Get
        Set(value As DesktopClientProcessType)
            If value = _mode Then Return
            If Count > 0 Then
                RaiseEvent ModeChangeError(Me, CannotSwitchManifestModeReason.ManifestNotEmpty)
                Return
            End If
            _mode = value
            ClearRecipient()
            OnPropertyChanged("Mode")
            RaiseEvent ModeChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property State As ManifestState
        Get
            Return _state
        End Get
    End Property

    Public ReadOnly Property IsAddingAsset As Boolean
        Get
            Return _state = ManifestState.AddingAsset
        End Get
    End Property

    ''' <summary>
    ''' Items can be entered while the manifest is idle, and in single item mode only while it is empty.
    ''' </summary>
    Public ReadOnly Property AllowedToAddAsset As Boolean
        Get
            Return _state = ManifestState.Waiting AndAlso Not (Settings.ModeSettings.SingleItemModeEnabled AndAlso Count > 0)
        End Get
    End Property

    Public Property AssetId As String
        Get
            Return _assetId
        End Get
        Set(value As String)
            SetField(_assetId, value, "AssetId")
        End Set
    End Property

    Public Property Status As String
        Get
            Return _status
        End Get
        Set(value As String)
            SetField(_status, value, "Status")
        End Set
    End Property

    Public Property CurrentId As String
        Get
            Return _currentId
        End Get
        Set(value As String)
            SetField(_currentId, value, "CurrentId")
        End Set
    End Property

    Public Property DestinationId As String
        Get
            Return _destinationId
        End Get
        Set(value As String)
            SetField(_destinationId, value, "DestinationId")
        End Set
    End Property

    Public Property OwnerId As String
        Get
            Return _ownerId
        End Get
        Set(value As String)
            SetField(_ownerId, value, "OwnerId")
        End Set
    End Property

    Public Property IsDestinationLocked As Boolean
        Get
            Return _bDestinationLocked
        End Get
        Set(value As Boolean)
            If value <> _bDestinationLocked Then
                _bDestinationLocked = value
                OnPropertyChanged("IsOwnerLocked") ' the name RecipLocSelectionControl listens for
            End If
        End Set
    End Property

    Public ReadOnly Property CustomCarrier As String
        Get
            Return _customCarrier
        End Get
    End Property

    Public Sub SetCustomCarrier(carrierName As String, carrierCode As String)
        _customCarrierCode = carrierCode
        SetField(_customCarrier, carrierName, "CustomCarrier")
    End Sub

    Public Property MultiplesCount As Integer?
        Get
            Return _multiplesCount
        End Get
        Set(value As Integer?)
            If Not Nullable.Equals(value, _multiplesCount) Then
                _multiplesCount = value
                OnPropertyChanged("MultiplesCount")
            End If
        End Set
    End Property

    Public Property CurrentPhoto As AssetPhoto
        Get
            Return _currentPhoto
        End Get
        Set(value As AssetPhoto)
            If Not Object.ReferenceEquals(value, _currentPhoto) Then
                _currentPhoto = value
                OnPropertyChanged("CurrentPhoto")
            End If
        End Set
    End Property

    Public Property PurchaseOrder As PurchaseOrder
        Get
            Return _purchaseOrder
        End Get
        Set(value As PurchaseOrder)
            If Not Object.ReferenceEquals(value, _purchaseOrder) Then
                _purchaseOrder = value
                OnPropertyChanged("PurchaseOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name of the user who scans, as the server knows it.
    ''' </summary>
    Public ReadOnly Property IntraUsername As String
        Get
            Dim user = ZenneRixUserPrincipal.Current
            If user Is Nothing Then Return Nothing
            Return user.Identity.Name
        End Get
    End Property

    Public Sub ClearAssetId()
        AssetId = String.Empty
    End Sub

    Public Sub ResetCurrentID()
        CurrentId = Settings.ModeSettings.DefaultCurrentId
    End Sub

    ''' <summary>
    ''' The next manifest, after a submit, Clear All or a switch of screen, has no recipient, as the
    ''' emptied recipients grid shows, unless the destination is locked.
    ''' </summary>
    Private Sub ClearRecipient()
        If IsDestinationLocked Then Return
        DestinationId = String.Empty
        OwnerId = String.Empty
    End Sub

#End Region

#Region "Items"

    Public ReadOnly Property ActiveAsset As Asset
        Get
            Return _activeAsset
        End Get
    End Property

    Public Sub SetActiveAsset(asset As Asset, bSelectOnly As Boolean)
        IsAssetSelectionChanging = True
        Try
            If bSelectOnly Then
                For Each a In Me
                    a.Selected = Object.ReferenceEquals(a, asset)
                Next
            End If
            _activeAsset = asset
            ShowSelectedItemVars()
            RefreshSelectedFiles()
            OnPropertyChanged("ActiveAsset")
        Finally
            IsAssetSelectionChanging = False
        End Try
    End Sub

    ''' <summary>
    ''' The item variables show the common value of the selected items (blank where they differ).
    ''' </summary>
    Private Sub ShowSelectedItemVars()
        Dim selected = Me.Where(Function(a) a.Selected).ToList()
        For Each prop In Asset.ItemVarProperties.Values
            prop.UpdateCanEditValueState()
            If selected.Count = 0 Then Continue For
            Dim first = selected(0).ItemVars.GetValue(prop.Id)
            prop.AreAllEqual = selected.All(Function(a) Object.Equals(a.ItemVars.GetValue(prop.Id), first))
            prop.CombinedValue = If(prop.AreAllEqual, first, String.Empty)
        Next
    End Sub

    ''' <summary>
    ''' A value entered for an item variable goes to the selected items, or to all with
    ''' ApplyItemVarsToAllItems; new items take it when they join (AddAsset).
    ''' </summary>
    Friend Sub ApplyItemVarValue(id As Integer, value As Object)
        If IsAssetSelectionChanging Then Return
        For Each a In GetTargetAssets(If(Settings.ApplyItemVarsToAllItems, ValueAssignmentOptions.All, ValueAssignmentOptions.Selected))
            a.ItemVars.SetValue(id, value)
        Next
    End Sub

    Public Function CreateNewTempAsset() As Asset
        Return New Asset()
    End Function

    Public Sub SelectAllAssets()
        For Each a In Me
            a.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Removes the items the user selected.
    ''' </summary>
    Public Sub ClearSelected()
        For i As Integer = Count - 1 To 0 Step -1
            If Item(i).Selected Then RemoveAt(i)
        Next
    End Sub

    Public Sub DeleteSelectedAssets()
        ClearSelected()
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        Dim removed As Asset = Item(index)
        removed.State = AssetState.Deleted
        MyBase.RemoveItem(index)
        If Object.ReferenceEquals(removed, _activeAsset) Then SetActiveAsset(If(Count > 0, Item(Count - 1), Nothing), False)
        RaiseEvent AssetRemoved(Me, New AssetCollectionModifiedEventArgs(removed))
    End Sub

    Protected Overrides Sub ClearItems()
        Dim removed As New List(Of Asset)(Me)
        MyBase.ClearItems()
        _activeAsset = Nothing
        Flags.ClearFlags()
        AllFiles.Clear()
        SelectedFiles.Clear()
        Signature = Nothing
        CurrentPhoto = Nothing ' the held photo goes with its manifest, as the signature does
        PurchaseOrder = Nothing
        ClearRecipient()
        ManifestId = Guid.NewGuid().ToString() ' Clear All starts a new manifest, as a submit does
        For Each a In removed
            a.State = AssetState.Deleted
            RaiseEvent AssetRemoved(Me, New AssetCollectionModifiedEventArgs(a))
        Next
    End Sub

    ''' <summary>
    ''' Adds the id entered in AssetId (count items with multiples, or a server-made unique id).
    ''' </summary>
    Public Function AddAsset() As InvalidManifestAddAssetReason
        Return AddAsset(If(MultiplesCount, 1), False)
    End Function

    Public Function AddAsset(count As Integer, bGenerateUniqueAssetId As Boolean) As InvalidManifestAddAssetReason
        Dim input As New ProcessAssetInput(AssetId)
        input.GenerateUniqueAssetId = bGenerateUniqueAssetId
        input.ProcessExtCarrier = Settings.ProcessExtCarrierRelationship
        input.DecodePurolator = Settings.DecodePurolator
        If count > 1 Then
            input.IsMultiples = True
            input.MultiplesCount = count
        End If
        Return AddAsset(input, True)
    End Function

    ''' <summary>
    ''' Has the server process input, checks what comes back against the screen's rules, and adds
    ''' each processed item. Returns None when the items were added, otherwise why not (the reason
    ''' is also raised as AfterAddAssetToManifest).
    ''' </summary>
    Public Function AddAsset(input As ProcessAssetInput, bSetActive As Boolean) As InvalidManifestAddAssetReason
        Dim beforeArgs As New CancelEventArgs()
        RaiseEvent BeforeAddAssetToManifest(Me, beforeArgs)
        If beforeArgs.Cancel Then Return InvalidManifestAddAssetReason.Cancelled

        Dim reason = CheckNewAssetId(input)
        If reason <> InvalidManifestAddAssetReason.None Then Return RefuseAsset(reason)

        _state = ManifestState.AddingAsset
        Try
            If String.IsNullOrEmpty(input.ManifestId) Then input.ManifestId = ManifestId
            If String.IsNullOrEmpty(input.ProcessType) Then input.ProcessType = CType(CInt(Mode), ScreenMode).ToString()

            Dim result As ProcessAssetReturnData = ZenneRixData.ProcessNewAsset(input)
            Dim records As AssetRecord() = If(result?.ProcessedAssets, New AssetRecord() {})
            If records.Length = 0 Then Return RefuseAsset(InvalidManifestAddAssetReason.AssetIdNotSpecified)

            For Each rec In records
                reason = CheckProcessedAsset(rec, input)
                If reason <> InvalidManifestAddAssetReason.None Then Return RefuseAsset(reason)
            Next

            ' The checks are done: the screen may take the next id while the items join.
            _state = ManifestState.Waiting
            Dim added As Asset = Nothing
            For Each rec In records
                added = New Asset(rec)
                added.ManifestId = ManifestId
                added.State = AssetState.InManifest
                ' The status chosen on the screen is the item's new status (the server sends the last one).
                added.Status = Status
                ' An item without a carrier of its own takes the chosen carrier and its code.
                If String.IsNullOrEmpty(added.ExternalCarrier) Then
                    added.ExternalCarrier = CustomCarrier
                    added.Record.ExternalCarrierCode = _customCarrierCode
                End If
                For Each prop In Asset.ItemVarProperties.Values
                    If Not added.ItemVars.HasValue(prop.Id) AndAlso Not Elvetix.Core.Utilities.Convert2.IsEmpty(prop.CombinedValue) Then added.ItemVars.SetValue(prop.Id, prop.CombinedValue)
                Next
                If CurrentPhoto IsNot Nothing Then added.Photos.Add(CurrentPhoto)
                If Mode = DesktopClientProcessType.ToDo AndAlso ToDos.HasItems Then ToDos.ProcessToDo(added)
                Add(added)
            Next

            If result.AssetFlags IsNot Nothing Then
                For Each flag In result.AssetFlags
                    Flags.Add(flag)
                Next
            End If
            If bSetActive Then SetActiveAsset(added, True)
        Finally
            _state = ManifestState.Waiting
        End Try
        ClearAssetId()
        MultiplesCount = Nothing
        Return InvalidManifestAddAssetReason.None
    End Function

    Private Function RefuseAsset(reason As InvalidManifestAddAssetReason) As InvalidManifestAddAssetReason
        RaiseEvent AfterAddAssetToManifest(Me, reason)
        Return reason
    End Function

    ''' <summary>
    ''' The checks that need no server: an id (unless the server makes one), a status, one item in
    ''' single item mode, no item twice, and an id other than the parent id.
    ''' </summary>
    Private Function CheckNewAssetId(input As ProcessAssetInput) As InvalidManifestAddAssetReason
        If String.IsNullOrWhiteSpace(input.AssetId) AndAlso Not input.GenerateUniqueAssetId Then Return InvalidManifestAddAssetReason.AssetIdNotSpecified
        If String.IsNullOrEmpty(Status) Then Return InvalidManifestAddAssetReason.StatusRequired
        If Settings.ModeSettings.SingleItemModeEnabled AndAlso Count > 0 Then Return InvalidManifestAddAssetReason.SingleItemModeViolated
        If Not input.GenerateUniqueAssetId AndAlso Contains(input.AssetId) Then Return InvalidManifestAddAssetReason.DuplicateAssetsNotAllowedInManifest
        If ParentId.HasValue AndAlso String.Equals(ParentId.Value, input.AssetId, StringComparison.OrdinalIgnoreCase) Then Return InvalidManifestAddAssetReason.AssetIdCannotMatchParentId
        Return InvalidManifestAddAssetReason.None
    End Function

    ''' <summary>
    ''' The checks on what the server made of the id: new or existing items the screen prohibits,
    ''' the external carrier the screen requires, the To-Do list, and duplicates.
    ''' </summary>
    Private Function CheckProcessedAsset(rec As AssetRecord, input As ProcessAssetInput) As InvalidManifestAddAssetReason
        If Contains(rec.AssetID) Then Return InvalidManifestAddAssetReason.DuplicateAssetsNotAllowedInManifest
        Select Case Settings.ModeSettings.ProhibitAssets
            Case ProhibitAssetType.NewAssets
                If Not rec.Properties.IsExisting Then Return InvalidManifestAddAssetReason.NewItemsProbibited
            Case ProhibitAssetType.NewAssetsExceptAutoGenerated
                If Not rec.Properties.IsExisting AndAlso Not input.GenerateUniqueAssetId Then Return InvalidManifestAddAssetReason.NewItemsProbibited
            Case ProhibitAssetType.ExistingAssets
                If rec.Properties.IsExisting Then Return InvalidManifestAddAssetReason.ExistingItemsProhibitied
        End Select
        If Not rec.Properties.IsFromExtCarrier AndAlso String.IsNullOrEmpty(CustomCarrier) Then
            Select Case Settings.ModeSettings.CarrierRelationshipRequirement
                Case CarrierRelRequirementType.Required
                    Return InvalidManifestAddAssetReason.ExternalCarrierRequired
                Case CarrierRelRequirementType.RequiredWithPrompt
                    Dim e As New AddingAssetToManifestEventArgs(AddAssetToManifestPromptReason.ExternalCarrierUnspecified) With {.Cancel = True}
                    RaiseEvent AddingAssetToManifest(Me, e)
                    If e.Cancel Then Return InvalidManifestAddAssetReason.ExternalCarrierRequiredPrompt
            End Select
        End If
        If Mode = DesktopClientProcessType.ToDo AndAlso ToDos.HasItems AndAlso ToDos.IsToDoItem(rec.AssetID) Is Nothing Then
            Dim e As New CancelEventArgs(True)
            RaiseEvent AssetNotInToDoList(Me, e)
            If e.Cancel Then Return InvalidManifestAddAssetReason.NotFoundInToDoList
        End If
        Return InvalidManifestAddAssetReason.None
    End Function

    Public Overloads Function Contains(assetId As String) As Boolean
        If String.IsNullOrEmpty(assetId) Then Return False
        Return Me.Any(Function(a) String.Equals(a.AssetId, assetId, StringComparison.OrdinalIgnoreCase))
    End Function

#End Region

#Region "Photos and files"

    ''' <summary>
    ''' Gives the photo to the selected items (or to all).
    ''' </summary>
    Public Sub AddPhoto(photo As AssetPhoto, options As ValueAssignmentOptions)
        For Each a In GetTargetAssets(options)
            If Not a.Photos.Contains(photo.Id) Then a.Photos.Add(photo)
        Next
    End Sub

    Public Sub AddFile(filepath As String, options As ValueAssignmentOptions)
        Dim info As New IO.FileInfo(filepath)
        If Settings.MaxAttachmentSize > 0 AndAlso info.Length > Settings.MaxAttachmentSize Then
            Throw New FileSizeTooLargeException("The file is too large.", filepath, Settings.MaxAttachmentSize)
        End If
        AttachFileToAssets(New AssetFile(filepath), options)
    End Sub

    ''' <summary>
    ''' Attaches an image (the current photo) as a PNG file saved in the temp folder.
    ''' </summary>
    Public Sub AddFile(image As Image, options As ValueAssignmentOptions)
        Dim filepath = IO.Path.Combine(ZenneRixData.GetTempPath(), "Photo " & DateTime.Now.ToString("yyyyMMdd HHmmss") & ".png")
        image.Save(filepath, Imaging.ImageFormat.Png)
        AddFile(filepath, options)
    End Sub

    Public Sub AttachFileToAssets(file As AssetFile, options As ValueAssignmentOptions)
        AllFiles.Add(file)
        For Each a In GetTargetAssets(options)
            a.Files.Add(file)
        Next
        RefreshSelectedFiles()
    End Sub

    Public Sub RemoveFile(file As AssetFile, removeFromAll As Boolean)
        For Each a In If(removeFromAll, Me.ToList(), Me.Where(Function(x) x.Selected).ToList())
            a.Files.Remove(file)
        Next
        If removeFromAll OrElse Not Me.Any(Function(a) a.Files.Contains(file)) Then AllFiles.Remove(file)
        RefreshSelectedFiles()
    End Sub

    Private Sub RefreshSelectedFiles()
        SelectedFiles.Clear()
        For Each a In Me.Where(Function(x) x.Selected)
            SelectedFiles.AddRange(a.Files)
        Next
    End Sub

    Private Function GetTargetAssets(options As ValueAssignmentOptions) As List(Of Asset)
        If options = ValueAssignmentOptions.All Then Return Me.ToList()
        Return Me.Where(Function(a) a.Selected).ToList()
    End Function

#End Region

#Region "Submit"

    ''' <summary>
    ''' Why the manifest cannot be submitted yet, or None.
    ''' </summary>
    Public Function CanSubmit() As InvalidManifestSubmitReason
        If Count = 0 Then Return InvalidManifestSubmitReason.NoAssetsToSubmit
        If Settings.ModeSettings.DestinationLookup AndAlso String.IsNullOrEmpty(DestinationId) AndAlso String.IsNullOrEmpty(OwnerId) Then Return InvalidManifestSubmitReason.NoRecipientSelected
        For Each prop In Asset.ItemVarProperties.Values.Where(Function(p) p.IsRequired)
            If Me.Any(Function(a) Not a.ItemVars.HasValue(prop.Id)) Then Return InvalidManifestSubmitReason.ItemVarRequired
        Next
        If Settings.ModeSettings.SignatureRequired AndAlso Signature Is Nothing Then Return InvalidManifestSubmitReason.SignatureRequired
        If Settings.ModeSettings.PhotoRequired AndAlso Not Me.Any(Function(a) a.Photos.Count > 0) Then Return InvalidManifestSubmitReason.PhotoRequired
        Return InvalidManifestSubmitReason.None
    End Function

    ''' <summary>
    ''' Sends the items (BeforeSubmitManifest may cancel), their files and the purchase order
    ''' receipts, then has the server post-process the manifest. Raises SubmitProgressChanged on each
    ''' step and ManifestSubmitted at the end; on success the manifest is emptied for the next one.
    ''' </summary>
    Public Function Submit() As SubmitErrorReason
        Dim e As New CancelEventArgs()
        RaiseEvent BeforeSubmitManifest(Me, e)
        If e.Cancel OrElse Count = 0 Then Return SubmitErrorReason.Cancelled

        Dim submitError = SubmitErrorReason.None
        Dim submitted As New List(Of AssetRecord)
        Dim historyIds As New Dictionary(Of Asset, Integer)
        _state = ManifestState.Submitting
        Try
            SubmitContext.Start(Count)
            ReportProgress(SubmitActionProgress.SubmittingParentManifest, 0)
            Dim index As Integer = 0
            For Each a In Me.ToList()
                index += 1
                ReportProgress(SubmitActionProgress.SubmittingSubAsset, index)
                Dim rec = BuildRecord(a)
                Try
                    historyIds(a) = ZenneRixData.UpdateAsset(rec)
                    a.State = AssetState.Submitted
                    submitted.Add(rec)
                Catch ex As Exception
                    a.State = AssetState.SubmitError
                    LoggingHandler.HandleError(ex)
                    submitError = SubmitErrorReason.AssetSubmitError
                End Try
            Next

            If submitError = SubmitErrorReason.None Then submitError = UploadFiles(historyIds)

            If submitError = SubmitErrorReason.None AndAlso PurchaseOrder IsNot Nothing Then
                _state = ManifestState.SubmittingLineItems
                Try
                    Dim received = PurchaseOrder.GetReceivedRecords(ManifestId)
                    If received.Length > 0 AndAlso Not ZenneRixData.UpdatePurchaseOrder(received) Then submitError = SubmitErrorReason.PurchaseOrderSubmitError
                Catch ex As Exception
                    LoggingHandler.HandleError(ex)
                    submitError = SubmitErrorReason.PurchaseOrderSubmitError
                End Try
            End If

            If submitted.Count > 0 Then
                ReportProgress(SubmitActionProgress.PostProcessingManifest, Count)
                ZenneRixData.PostProcessManifest(New AfterManifestSubmitInputData() With {.ManifestId = ManifestId})
                _previousManifests(Mode) = submitted.ToArray()
                For Each rec In submitted
                    SubmittedAssetHistory.Add(rec)
                Next
                PrintLabels(submitted)
            End If

            If submitError = SubmitErrorReason.None AndAlso Settings.ModeSettings.ManifestReportEnabled Then
                ReportProgress(SubmitActionProgress.RenderingManifestReport, Count)
                RunManifestReport(Settings.ModeSettings.AlternateManifestReportId, "Manifest Report", Settings.ModeSettings.ManifestReportExportFormat, ManifestId, True)
            End If
            ReportProgress(SubmitActionProgress.Completed, Count)
        Finally
            _state = ManifestState.Waiting
        End Try

        If submitError = SubmitErrorReason.None Then
            ToDos.ToDoItems?.AcceptChanges() ' the delivered to-dos stay processed when Clear removes their items
            Clear()
        End If
        RaiseEvent ManifestSubmitted(Me, New ManifestSubmittedEventArgs(submitError))
        Return submitError
    End Function

    ''' <summary>
    ''' Prints the screen's labels for the submitted records when label printing is on: the header
    ''' label, each item's label (numbered i of n) and the footer label, on the screen's printer.
    ''' </summary>
    Private Sub PrintLabels(records As List(Of AssetRecord))
        Dim ls = Settings.ModeSettings.PrintLabelSettings
        If Not ls.Enabled Then Return
        Try
            GalnoRel.LabelPrinter.PrinterName = ls.PrinterName
            GalnoRel.LabelPrinter.NumCopies = Math.Max(1, ls.Copies)
            If ls.HeaderLabelId.HasValue AndAlso GalnoRel.LabelPrinter.LoadLabel(ls.HeaderLabelId.Value) Then
                GalnoRel.LabelPrinter.PrintLabel(GalnoRel.LabelPrinter.GetAssetLabelValues(records(0), 1, records.Count))
            End If
            If GalnoRel.LabelPrinter.LoadLabel(ls.LabelId) Then
                For i As Integer = 0 To records.Count - 1
                    ReportProgress(SubmitActionProgress.PrintingSubAssetLabel, i + 1)
                    GalnoRel.LabelPrinter.PrintLabel(GalnoRel.LabelPrinter.GetAssetLabelValues(records(i), i + 1, records.Count))
                Next
            End If
            If ls.FooterLabelId.HasValue AndAlso GalnoRel.LabelPrinter.LoadLabel(ls.FooterLabelId.Value) Then
                GalnoRel.LabelPrinter.PrintLabel(GalnoRel.LabelPrinter.GetAssetLabelValues(records(records.Count - 1), records.Count, records.Count))
            End If
        Catch ex As Exception
            LoggingHandler.HandleError(ex)
        Finally
            GalnoRel.LabelPrinter.Close()
        End Try
    End Sub

    Private Sub ReportProgress(action As SubmitActionProgress, index As Integer)
        SubmitContext.Action = action
        SubmitContext.SubIndex = index
        SubmitContext.TotalIndex = index
        RaiseEvent SubmitProgressChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The record sent for an item: what the server returned, with the manifest's entry fields,
    ''' history variables, item variables, signature and first photo.
    ''' </summary>
    Private Function BuildRecord(a As Asset) As AssetRecord
        Dim rec = a.Record
        rec.ManifestID = ManifestId
        rec.ProcessType = CType(CInt(Mode), ScreenMode).ToString()
        rec.CurrentID = CurrentId
        rec.DestinationID = DestinationId
        rec.OwnerID = OwnerId
        If ParentId.HasValue Then rec.ParentID = ParentId.Value
        rec.Status = a.Status
        rec.ExternalCarrier = a.ExternalCarrier
        rec.ElvetixUsername = IntraUsername
        rec.ClientName = Environment.MachineName
        rec.Date = a.Date
        rec.CurrentDate = a.Date
        For Each hv In HistoryVars
            If hv.HasValue Then rec.HistoryVars.SetValue(hv.Id, hv.Value)
        Next
        For Each iv In a.ItemVars
            If iv.HasValue Then rec.ItemVars.SetValue(iv.Id, iv.Value)
        Next
        If Signature IsNot Nothing Then
            Using ms As New IO.MemoryStream()
                Signature.Save(ms, Imaging.ImageFormat.Png)
                rec.SignatureData = ms.ToArray()
            End Using
        End If
        If a.Photos.Count > 0 Then rec.ImageData = a.Photos(0).GetImageData()
        Return rec
    End Function

    Private Function UploadFiles(historyIds As Dictionary(Of Asset, Integer)) As SubmitErrorReason
        Dim uploads As New List(Of AssetAttachmentUpload)
        For Each file In AllFiles
            Dim ids = historyIds.Where(Function(kv) kv.Key.Files.Contains(file)).Select(Function(kv) kv.Value).ToArray()
            If ids.Length = 0 Then Continue For
            uploads.Add(New AssetAttachmentUpload() With {.AssetHistoryIds = ids, .Tag = file, .File = New AssetAttachmentRecord() With {
                .Name = file.Name, .Extension = file.FileExtension, .Description = file.Description, .OriginalFilepath = file.Filepath,
                .Data = file.GetData(), .FileGuid = file.FileGuid, .Size = file.Length}})
        Next
        If uploads.Count = 0 Then Return SubmitErrorReason.None
        ReportProgress(SubmitActionProgress.UploadingFile, Count)
        Try
            ZenneRixData.UploadAssetAttachments(uploads.ToArray())
            For Each file In AllFiles
                file.Saved = True
            Next
        Catch ex As System.Net.WebException
            LoggingHandler.HandleError(ex)
            Return SubmitErrorReason.FileUploadCommError
        Catch ex As Exception
            LoggingHandler.HandleError(ex)
            Return SubmitErrorReason.FileUploadError
        End Try
        Return SubmitErrorReason.None
    End Function

    ''' <summary>
    ''' The records last submitted on the screen, for reprinting their labels.
    ''' </summary>
    Public Function GetPreviousManifest(mode As DesktopClientProcessType) As AssetRecord()
        If _previousManifests.ContainsKey(mode) Then Return _previousManifests(mode)
        Return New AssetRecord() {}
    End Function

    ''' <summary>
    ''' Has the server render the manifest report for manifestId and saves it in the report folder;
    ''' with bOpen the file is opened. Without a report id the built-in manifest report runs. Returns the file's path.
    ''' "View Report" (None) shows the report in the report viewer instead and returns Nothing.
    ''' </summary>
    Public Shared Function RunManifestReport(reportId As Integer?, title As String, format As ReportExportFormatType, manifestId As String, bOpen As Boolean) As String
        Dim stdParams As New IntraStandardReportParameters(ZenneRixData.ProfileId)
        Dim values = {New ReportParameterInputValue() With {.Name = "ManifestId", .Value = manifestId}}
        Dim id = If(reportId, CInt(BuiltInReportId.Manifest))
        If format = ReportExportFormatType.None Then
            Elvetix.Reports.Win.UI.ReportRunner.RunSsrsReport(Nothing, id, ZenneRixData.GetReportParameters(id, stdParams), stdParams, values, format, True)
            Return Nothing
        End If
        Dim file = ZenneRixData.GenerateReport(id, stdParams, values, format, True)
        If file Is Nothing OrElse file.Data Is Nothing Then Return Nothing
        Dim path = IO.Path.Combine(ZenneRixData.GetReportTempPath(), title & " " & manifestId & Elvetix.Contracts.Data.Reports.ReportHelper.GetReportFileExtension(format))
        IO.File.WriteAllBytes(path, file.Data)
        ' A file that no program opens (none registered for it) leaves the submitted manifest as it is.
        Try
            If bOpen Then Process.Start(path)
        Catch ex As System.ComponentModel.Win32Exception
            LoggingHandler.DisplayAndHandleError(ex, "The report was saved as " & path & " but could not be opened.")
        End Try
        Return path
    End Function

#End Region

    Private Sub SetField(ByRef field As String, value As String, propertyName As String)
        If Not String.Equals(field, value) Then
            field = value
            OnPropertyChanged(propertyName)
        End If
    End Sub

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Where a submit is: the step and the item it is on.
''' </summary>
Public Class ManifestSubmitContext
    Public Property Action As SubmitActionProgress
    Public Property TotalCount As Integer
    Public Property TotalIndex As Integer
    Public Property SubCount As Integer
    Public Property SubIndex As Integer

    Friend Sub Start(count As Integer)
        TotalCount = count
        SubCount = count
        TotalIndex = 0
        SubIndex = 0
    End Sub
End Class

''' <summary>
''' The alerts of the items scanned into the manifest.
''' </summary>
Public Class FlagCollection
    Inherits BindingList(Of FlagRecord)

    Public Event FlagAdded(sender As Object, e As EventArgs)
    Public Event FlagsCleared(sender As Object, e As EventArgs)

    Public ReadOnly Property LastAddedFlag As FlagRecord
        Get
            Return If(Count > 0, Item(Count - 1), Nothing)
        End Get
    End Property

    Protected Overrides Sub InsertItem(index As Integer, item As FlagRecord)
        ' An edited or rescanned alert is one already listed: it takes that entry's place.
        Dim listed = Items.FirstOrDefault(Function(f) f Is item OrElse (item.Id > 0 AndAlso f.Id = item.Id))
        If listed IsNot Nothing Then
            SetItem(IndexOf(listed), item)
            Return
        End If
        MyBase.InsertItem(index, item)
        RaiseEvent FlagAdded(Me, EventArgs.Empty)
    End Sub

    Public Overloads Sub Remove(flagId As Integer)
        For i As Integer = Count - 1 To 0 Step -1
            If Item(i).Id = flagId Then RemoveAt(i)
        Next
    End Sub

    Public Sub ClearFlags()
        Clear()
        RaiseEvent FlagsCleared(Me, EventArgs.Empty)
    End Sub
End Class
