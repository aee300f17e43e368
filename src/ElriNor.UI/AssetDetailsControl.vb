' Shows one asset's details in a user control and lets the user edit and save them. AssignData
' loads the asset and takes its first history record as the current one. The Initialize methods
' then fill one DataTable per detail tab in the shared _dsVars data set. Changing tabs rebinds
' DetailGrid to that tab's table, and the grid's InitializeLayout and InitializeRow handlers read
' SelectedDetails to choose the editors. UpdateButton_Click reads those same tables back into an
' update request. Activating a history row downloads its signature and snapshots through
' _imageDownloader, whose completion event puts each image in its picture box.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.FormattedLinkLabel
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.FontIcons
Imports Elvetix.Contracts.Data.Asset
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports System.IO
Imports Elvetix.Reports.Win.UI
Imports ElriNor.UI.Controls
Imports ElriNor.DataModels
Imports ElriNor.Core.LoggingHandler
Imports ElriNor.Core.MessageBoxHelper
Imports Elvetix.Desktop.WebClient.Legacy.Clients
Imports Elvetix.Desktop.WebClient.Legacy.Requests.Shared
Imports ElriNor.UI.DownloadingFileProgressControl
Imports Elvetix.Desktop.Core.Dtos
Imports Elvetix.Contracts.Data.Search
Imports TalriTia.Infragistics.Win.UltraWinGrid
Partial Public Class AssetDetailsControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Status choices for the Details tab's Status cell. InitializeDetails builds this list only
    ''' when CanEdit is true, and DetailGrid_InitializeRow attaches it only in that same case.
    ''' </summary>
    Private vlStatuses As ValueList

    Private bHasSnapshot As Boolean = False

    ''' <summary>
    ''' The asset returned by the service in AssignData, including its whole History list. Clear
    ''' sets it back to Nothing.
    ''' </summary>
    Private _asset As AssetDetailsDto

    ''' <summary>
    ''' The history record the tabs are built from. Details, history vars, owner and destination all
    ''' read from it, and UpdateButton_Click copies its ids and carrier into the update request.
    ''' </summary>
    Private _currentAsset As AssetHistoryDetailsDto

    ''' <summary>
    ''' Holds one table per DetailTab, named after the enum member, so each tab's rows and the
    ''' user's edits survive switching tabs. Clear disposes of its contents and sets it to Nothing.
    ''' </summary>
    Private _dsVars As DataSet

    ''' <summary>
    ''' Set only by AssignData. It decides whether the update button shows, whether var and status
    ''' cells can be edited, and whether the delete column exists.
    ''' </summary>
    Private _bCanEdit As Boolean

    ''' <summary>
    ''' The signature box's size, captured at Load before any image resizes the box.
    ''' SetSignatureImage always scales against this original bound, not the box's current size.
    ''' </summary>
    Private MaxSignatureDimensions As Size

    'for signature image
    Private photoBytes() As Byte = Nothing

    'local cache value lists
    Private _vlBoolean As ValueList


#Region "Properties & Events"

    ''' <summary>
    ''' Right-click menu for DetailGrid. It is registered with UltraToolbarsManager1 in the
    ''' constructor and shown by DetailGrid_MouseUp.
    ''' </summary>
    Private _detailGridContextMenu As PopupMenuTool
    ''' <summary>
    ''' Raised by the close button so the hosting form can decide how to close or dispose of this
    ''' control.
    ''' </summary>
    Public Event CloseButtonClicked As EventHandler

    ''' <summary>
    ''' Icon for the delete button when an item var is already marked deleted. Pressing the button
    ''' again toggles the mark back.
    ''' </summary>
    Private undoItemVarImage As Image
    Private signatureImageTooltip As Infragistics.Win.ToolTip

    ''' <summary>
    ''' Fetches signature and snapshot images in the background. UpdateImages queues links on it,
    ''' and results come back through ImageDownload_ImageDownloadCompleted.
    ''' </summary>
    Private _imageDownloader As New ImageDownloader()

    ''' <summary>
    ''' Key of the reports popup. The per-report menu keys begin with this text plus a dot, which
    ''' lets BeforeToolDropdown find them by prefix.
    ''' </summary>
    Private Const KEY_RUN_REPORT_TOOL As String = "AssetDetailsReports"
    Private Const KEY_ASSET_DETAILS_EXPORT_FORMAT_TOOL As String = "AssetDetailsExportFormat"
#End Region

#Region "Grid Column Names"
    ''' <summary>
    ''' Keys of unbound columns added to AssetHistoryGrid. InitializeLayout creates them and
    ''' InitializeRow fills them, so both must use the same names.
    ''' </summary>
    Private COL_AH_DESTNAME As String = "DestinationName"
    Private COL_AH_OWNERNAME As String = "OwnerName"
    ''' <summary>
    ''' Prefix for history var columns, one per enabled var. The var id is appended, so var 7
    ''' becomes column "HVAR7".
    ''' </summary>
    Private COL_AH_HVAR As String = "HVAR"
    Private COL_AH_LOCATION As String = "Location"
    Private COL_AH_ATTACHMENTS As String = "Attachments_Unbound"
    Private COL_AT_NAME As String = "Name_Unbound"
    Private COL_AT_SIZE As String = "Size_Unbound"
    Private COL_AT_LASTWRITETIME As String = "LastWriteTime_Unbound"
    ''' <summary>
    ''' Key of the button column that toggles an item var's deleted mark.
    ''' </summary>
    Private Const COL_DELETE As String = "unbound.delete"
    ''' <summary>
    ''' Boolean column in every vars table. True marks an item var for deletion, and DBNull counts
    ''' as false wherever it is read.
    ''' </summary>
    Private Const COL_ISDELETED As String = "Deleted"
#End Region

    ''' <summary>
    ''' Builds the fixed parts of the control once: themed grids, tab tags and icons, the context
    ''' menu, the reports drop-down and the empty vars data set. Data comes later through
    ''' AssignData.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ItemDetailTabStrip.SelectedTab = ItemDetailTabStrip.Tabs(0)
        ItemDetailTabStrip.ActiveTab = ItemDetailTabStrip.SelectedTab

        ' A plain string is used here rather than a localized one.
        ItemIDDisplay.AccessibleName = "Item ID"
        Dim desc = IconFontHelper.GetIconDescription("fas-undo")
        undoItemVarImage = desc.CreateImage2(16, 11, Color.Black, Color.Transparent)

        ItemIDDisplay.StyleSetName = "TextBoxLabel"

        'setup details grid & adjust asset history grid
        ZenneRixUiHelper.ApplyControlTheme(DetailGrid)
        ZenneRixUiHelper.ApplyControlTheme(AssetHistoryGrid)

        ZenneRixUiHelper.SetupGridSharedDisplayLayout(AssetHistoryGrid)
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(gridChildItems)
        ZenneRixUiHelper.ApplyCellUrlTheme(AssetHistoryGrid)
        AssetHistoryGrid.DisplayLayout.NewBandLoadStyle = NewBandLoadStyle.Hide
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(DetailGrid)
        DetailGrid.DisplayLayout.NewBandLoadStyle = NewBandLoadStyle.Hide

        signatureImageTooltip = New Infragistics.Win.ToolTip(SignaturePictureBox)
        signatureImageTooltip.ToolTipImage = ToolTipImage.Custom

        ' Attached by hand, not with Handles. DetailsGrid_MouseClick detects clicks on the
        ' ParentId edit button.
        AddHandler DetailGrid.MouseClick, AddressOf DetailsGrid_MouseClick

        ItemDetailTabStrip.ImageSize = New System.Drawing.Size(20, 20)

        'init using keys
        Dim detailsTab = ItemDetailTabStrip.Tabs("Details")
        Dim ItemVarsTab = ItemDetailTabStrip.Tabs("ItemVars")
        Dim HistoryVarsTab = ItemDetailTabStrip.Tabs("HistoryVars")
        Dim OwnerVarsTab = ItemDetailTabStrip.Tabs("OwnerVars")
        Dim DestVarsTab = ItemDetailTabStrip.Tabs("DestinationVars")

        ' Each tab's Tag carries its DetailTab value. GetDetailsTab, SelectedDetails and the
        ' tab-change handler all find or identify tabs only through this Tag, so every tab that
        ' can be selected needs one.
        detailsTab.Tag = DetailTab.Details
        ItemVarsTab.Tag = DetailTab.ItemVar
        If ZenneRixUiHelper.UseNewTheme Then
            ItemVarsTab.Appearance.Image = ThemeIconHelper.Tab_Icon("{mao-inventory-2}")
            ItemVarsTab.ActiveAppearance.Image = ThemeIconHelper.Tab_Selected_Icon("{mao-inventory-2}")
        Else
            ItemVarsTab.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ItemVariable_Light_20x20, SharedResourceHelper.ItemVariable_Dark_HighContrast_20x20)
            ItemVarsTab.ActiveAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ItemVariable_Dark_20x20, SharedResourceHelper.ItemVariable_Dark_HighContrast_20x20)
        End If

        HistoryVarsTab.Tag = DetailTab.HistoryVar
        If ZenneRixUiHelper.UseNewTheme Then
            HistoryVarsTab.Appearance.Image = ThemeIconHelper.Tab_Icon("{mao-event-note}")
            HistoryVarsTab.ActiveAppearance.Image = ThemeIconHelper.Tab_Selected_Icon("{mao-inventory-2}")
        Else
            HistoryVarsTab.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Notepad_Light_20x20, SharedResourceHelper.Notepad_Dark_HighContrast_20x20)
            HistoryVarsTab.ActiveAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Notepad_Dark_20x20, SharedResourceHelper.Notepad_Dark_HighContrast_20x20)
        End If
        OwnerVarsTab.Tag = DetailTab.OwnerVar
        DestVarsTab.Tag = DetailTab.DestinationVar

        ' Shared drop-down for Boolean item vars. The data values are the framework's "True" and
        ' "False" strings, which suits the table's String Value column.
        _vlBoolean = New ValueList()
        _vlBoolean.ValueListItems.Add("True", Boolean.TrueString)
        _vlBoolean.ValueListItems.Add("False", Boolean.FalseString)

        Me.Font = GlobalLibrary.UserFont

        ' Setup Details Grid context menu
        _detailGridContextMenu = New PopupMenuTool("AssetDetails.ContextMenu")
        UltraToolbarsManager1.Tools.Add(_detailGridContextMenu)

        ' Setup copy tool
        Dim miCopy As New ButtonTool("copy")
        miCopy.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Copy_Small
        miCopy.SharedProps.Caption = "Copy"
        UltraToolbarsManager1.Tools.Add(miCopy)
        _detailGridContextMenu.Tools.AddTool(miCopy.Key)

        'Add reports control
        Try
            InitializeRunReportsControl()
        Catch ex As Exception
            ErrorHandler.ShowErrorMessage(Me, "An error occurred while initializing the reports control.", "Error", ex)
        End Try

        SnapshotPictureBox.InitialImage = SharedResourceHelper.AssetDetails_NoSnapshotFound

        ' Tables are added to this set lazily by GetVarsDataTable. It must exist before AssignData
        ' runs the Initialize methods.
        _dsVars = New DataSet("Vars")

        Dim assetName = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName
        ' InitLocalizedResources, called next, sets this same tab text again with the "itemvars"
        ' resource.
        ItemDetailTabStrip.Tabs("ItemVars").Text = ResourceValuesContext.Instance.GetString("information")

        InitLocalizedResources()

        ' Subscribed once for the control's lifetime. UpdateImages only cancels and re-queues
        ' downloads on the same downloader.
        AddHandler _imageDownloader.ImageDownloadCompleted, AddressOf ImageDownload_ImageDownloadCompleted
    End Sub

    ''' <summary>
    ''' Downloads finish off the UI thread, so the call is re-sent to the UI thread with Invoke
    ''' before any control is touched. The FileLinkDto passed as the tag when the link was queued
    ''' decides whether the image is the signature or one more snapshot. Failed downloads are
    ''' dropped without a message.
    ''' </summary>
    Private Sub ImageDownload_ImageDownloadCompleted(sender As Object, args As ImageDownloadCompletedEventArgs)
        If InvokeRequired Then
            Invoke(Sub() ImageDownload_ImageDownloadCompleted(sender, args))
            Return
        End If
        Dim link = DirectCast(args.Tag, FileLinkDto)
        If args.Success Then
            If link.IsSignature Then
                SetSignatureImage(args.Image)
            Else
                SnapshotPictureBox.AddImage(args.Image, link.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets captions from the resource context, adding a colon to field labels. ItemIDDisplay shows
    ''' a "&lt;item id&gt;" placeholder until InitializeItems puts the real asset id in it.
    ''' </summary>
    Private Sub InitLocalizedResources()
        ItemIDLabel.Text = ResourceValuesContext.Instance.GetString("item_id") & ":"
        SnapshotLabel.Text = ResourceValuesContext.Instance.GetString("snapshot") & ":"
        SignatureLabel.Text = ResourceValuesContext.Instance.GetString("signature") & ":"
        miSaveItemImageAs.Text = ResourceValuesContext.Instance.GetString("save_as")
        CloseButton.Text = ResourceValuesContext.Instance.GetString("button_close")
        UpdateButton.Text = ResourceValuesContext.Instance.GetString("button_update_changes")
        PrintAssetButton.Text = ResourceValuesContext.Instance.GetString("button_print_information")
        ItemIDDisplay.Text = "<" + ResourceValuesContext.Instance.GetString("item_id") + ">"
        tabItems.Tabs("History").Text = ResourceValuesContext.Instance.GetString("history")
        tabItems.Tabs("Children").Text = ResourceValuesContext.Instance.GetString("child_items")
        ItemDetailTabStrip.Tabs("Details").Text = ResourceValuesContext.Instance.GetString("details")
        ItemDetailTabStrip.Tabs("ItemVars").Text = ResourceValuesContext.Instance.GetString("itemvars")
        ItemDetailTabStrip.Tabs("HistoryVars").Text = ResourceValuesContext.Instance.GetString("notes")
        ItemDetailTabStrip.Tabs("DestinationVars").Text = ResourceValuesContext.Instance.GetString("destination")
        ItemDetailTabStrip.Tabs("OwnerVars").Text = ResourceValuesContext.Instance.GetString("owner")
    End Sub

    Public ReadOnly Property CanEdit As Boolean
        Get
            Return _bCanEdit
        End Get
    End Property

    ''' <summary>
    ''' Entry point for showing an asset. It stores the edit right, fetches the asset from the
    ''' service, turns every history ScanDate into local time, picks the current record and builds
    ''' all tabs. The fetch and the tab building run on the calling thread.
    ''' </summary>
    Public Sub AssignData(assetId As String, bCanEdit As Boolean)
        _bCanEdit = bCanEdit
        UpdateButton.Visible = CanEdit
        UpdateButton.Enabled = CanEdit

        _asset = IntraDesktopServiceWebClient.Instance.GetAssetDetails(assetId)
        'update time to use local
        For Each record In _asset.History
            record.ScanDate = record.ScanDate.Value.ToLocalTime()
        Next
        ' The service's order decides which record counts as current. When History is empty an
        ' empty record stands in, so the tabs show blank fields.
        _currentAsset = If(_asset.History?.FirstOrDefault(), New AssetHistoryDetailsDto With {.HistoryVars = New Dictionary(Of Integer, Object)})

        InitializeItems()
    End Sub

    ''' <summary>
    ''' Values stored in the detail tabs' Tag. The member name also becomes the DataTable name in
    ''' _dsVars, for example "ItemVar".
    ''' </summary>
    Private Enum DetailTab
        None = 0
        Details = 1
        ItemVar = 2
        HistoryVar = 3
        OwnerVar = 4
        DestinationVar = 5
    End Enum

    ''' <summary>
    ''' Row ids of the Details table. The fields start at 1, and UpdateButton_Click,
    ''' DetailGrid_ClickCell and DetailGrid_InitializeRow use these ids to pick out Status,
    ''' ParentId, Carrier, ManifestId and GpsLocation rows.
    ''' </summary>
    Private Enum DetailField
        LastModified = 1
        Status
        CurrentId
        DestinationId
        Carrier
        ParentId
        ManifestId
        ClientName
        OriginalAssetId
        GpsLocation
    End Enum

    ''' <summary>
    ''' Linear search of the strip by Tag. It returns Nothing when no tab carries the value.
    ''' </summary>
    Private Function GetDetailsTab(tab As DetailTab) As UltraTab
        For Each stripTab In ItemDetailTabStrip.Tabs
            If DirectCast(stripTab.Tag, DetailTab) = tab Then
                Return stripTab
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Gets or sets the selected history record by its Id. The getter returns Nothing when no row
    ''' is active. The setter ignores Nothing, and if no row has that Id it leaves the selection as
    ''' it was.
    ''' </summary>
    Public Property SelectedAssetHistory() As Integer?
        Get
            If AssetHistoryGrid.ActiveRow Is Nothing Then Return Nothing
            Return DirectCast(AssetHistoryGrid.ActiveRow.ListObject, AssetHistoryDetailsDto).Id.Value
        End Get
        Set(value As Integer?)
            If value.HasValue Then
                For Each row In AssetHistoryGrid.Rows
                    Dim h = DirectCast(row.ListObject, AssetHistoryDetailsDto)
                    If h.Id.Value = value.Value Then
                        AssetHistoryGrid.Selected.Rows.Clear()
                        AssetHistoryGrid.ActiveRow = row
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If
        End Set

    End Property

    ''' <summary>
    ''' Returns the cached table for a tab, creating it on first use with the ID, Name, Value, Tag
    ''' and Deleted columns. Every vars table has the same shape, so one grid layout can show any
    ''' tab. The Tag column carries a URL for link rows on the Details tab.
    ''' </summary>
    Private Function GetVarsDataTable(varType As DetailTab) As DataTable
        'DetailTab type as table name.  So created column for ID and Value and return table
        Dim dt As DataTable
        If Not _dsVars.Tables(varType.ToString()) Is Nothing Then
            dt = _dsVars.Tables(varType.ToString())
        Else
            dt = _dsVars.Tables.Add(varType.ToString())
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Value", GetType(String))
            dt.Columns.Add("Tag", GetType(Object))
            dt.Columns.Add(COL_ISDELETED, GetType(Boolean))
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Fills the status bar with the history count and builds each tab's table.
    ''' InitializeAssetHistory comes late because binding the grid runs InitializeLayout, which
    ''' reads _asset.History and the history var list.
    ''' </summary>
    Private Sub InitializeItems()
        UltraStatusBar1.Text = String.Format("{0} {1}", _asset.History.Count, ResourceValuesContext.Instance.GetString("items"))
        ItemIDDisplay.Text = _asset.AssetId

        'variables
        InitializeItemVar()
        InitializeHistoryVar()

        'owner and destinations vars
        InitializeOwner()
        InitializeDestination()

        'details contains history var
        InitializeDetails()

        'history grid
        InitializeAssetHistory()

        'children
        InitializeChildItems()
    End Sub

    ''' <summary>
    ''' Formats a recipient for the Details tab. An empty id gives "", an unknown id "E1" gives
    ''' "(E1)", and a known one gives "Front Desk (E1)".
    ''' </summary>
    Private Function GetNameDisplay(empId As String) As String
        If String.IsNullOrEmpty(empId) Then
            Return String.Empty
        Else
            Dim name = ZenneRixData.GetRecipientName(empId)
            If String.IsNullOrEmpty(name) Then
                Return "(" & empId & ")"
            Else
                Return name & " (" & empId & ")"
            End If
        End If
    End Function

    ''' <summary>
    ''' Binding the list raises the grid's InitializeLayout and InitializeRow, which add and fill
    ''' the unbound columns.
    ''' </summary>
    Private Sub InitializeAssetHistory()
        AssetHistoryGrid.DataSource = _asset.History
        Dim dataHist = ZenneRixData.GetHistoryVars()
    End Sub

    ''' <summary>
    ''' The first table of the result holds the child assets. With three rows, the tab is shown
    ''' captioned "&lt;child_items&gt; (3)". With none, the tab is hidden and the grid is not bound.
    ''' </summary>
    Private Sub InitializeChildItems()
        Dim itemsTable As DataSet = Nothing
        itemsTable = ZenneRixData.GetAssetChildItems(_asset.AssetId)
        If itemsTable.Tables(0).Rows.Count > 0 Then
            tabItems.Tabs("Children").Visible = True
            tabItems.Tabs("Children").Text = $"{ResourceValuesContext.Instance.GetString("child_items")} ({itemsTable.Tables(0).Rows.Count.ToString()})"
            gridChildItems.DataSource = itemsTable
        Else
            tabItems.Tabs("Children").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' One row per enabled item var, whether or not the asset has a value for it, so the user can
    ''' fill in empty vars. Missing values are stored as DBNull. AcceptChanges marks the loaded rows
    ''' as unchanged, so HasChanges reports only the user's edits.
    ''' </summary>
    Private Sub InitializeItemVar()
        Dim dt = GetVarsDataTable(DetailTab.ItemVar)

        Dim vars = ZenneRixData.GetItemVars()
        For Each v In vars
            If v.Enabled Then
                'Exists In Description?
                Dim value As Object = DBNull.Value
                If _asset.ItemVars.ContainsKey(v.Id) Then
                    'has in database?
                    value = _asset.ItemVars(v.Id)
                End If
                dt.Rows.Add(v.Id, v.Name, value)
            End If
        Next
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Same pattern as the item vars, but the values come from the current history record rather
    ''' than from the asset.
    ''' </summary>
    Private Sub InitializeHistoryVar()
        Dim dt = GetVarsDataTable(DetailTab.HistoryVar)

        Dim vars = ZenneRixData.GetHistoryVars()
        For Each varDesc In vars
            If varDesc.Enabled Then
                'Exists In Description?
                Dim value As Object = DBNull.Value
                If _currentAsset.HistoryVars.ContainsKey(varDesc.Id) Then
                    value = _currentAsset.HistoryVars(varDesc.Id)
                End If
                dt.Rows.Add(varDesc.Id, varDesc.Name, value)
            End If
        Next
        dt.AcceptChanges()
    End Sub

    'for Owner and Destination
    Private Sub InitializeOwner()
        Dim dt = GetVarsDataTable(DetailTab.OwnerVar)

        Dim vars = ZenneRixData.GetRecipVars()
        Dim r = ZenneRixData.GetRecipientRecord(_currentAsset.OwnerId)
        If r Is Nothing Then
            dt.Clear()
            GetDetailsTab(DetailTab.OwnerVar).Visible = False
            Return
        Else
            GetDetailsTab(DetailTab.OwnerVar).Visible = True
            dt.Rows.Add(0, ResourceValuesContext.Instance.GetString("id"), r.EmpId)
            dt.Rows.Add(0, ResourceValuesContext.Instance.GetString("fullname"), r.FullName)
            For Each record In vars
                If record.Enabled Then
                    dt.Rows.Add(record.Id, record.Name, r.RecipVars.GetValue(record.Id))
                End If
            Next
        End If
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Mirrors InitializeOwner, using the current record's destination id and the Destination tab.
    ''' </summary>
    Private Sub InitializeDestination()
        Dim dt = GetVarsDataTable(DetailTab.DestinationVar)

        Dim vars = ZenneRixData.GetRecipVars()
        Dim r = ZenneRixData.GetRecipientRecord(_currentAsset.DestinationId)
        If r Is Nothing Then
            dt.Clear()
            GetDetailsTab(DetailTab.DestinationVar).Visible = False
            Return
        Else
            GetDetailsTab(DetailTab.DestinationVar).Visible = True
            dt.Rows.Add(0, ResourceValuesContext.Instance.GetString("id"), r.EmpId)
            dt.Rows.Add(0, ResourceValuesContext.Instance.GetString("fullname"), r.FullName)
            For Each var In vars
                If var.Enabled Then
                    dt.Rows.Add(var.Id, var.Name, r.RecipVars.GetValue(var.Id))
                End If
            Next
        End If
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Builds the Details tab rows, each keyed by its DetailField number. When editing is allowed,
    ''' the status list is loaded and the record's status is swapped for the list's own casing, so
    ''' that "in transit" becomes "In Transit". That lets the drop-down list match a listed item.
    ''' The carrier and GPS rows put their URL in the Tag column for DetailGrid_ClickCell, and the
    ''' GPS row is added only when a location link exists.
    ''' </summary>
    Private Sub InitializeDetails()
        Dim dt = GetVarsDataTable(DetailTab.Details)

        Dim strStatus As String = _currentAsset.Status
        Dim carrierUrl As String

        'Add Statuses
        If CanEdit Then
            'load all statuses
            Dim statusTable As DataTable = Nothing
            statusTable = ZenneRixData.GetStatuses()


            vlStatuses = New ValueList()
            For Each dr As DataRow In statusTable.Rows
                Dim statusName As String = Convert.ToString(dr("StatusName"))
                vlStatuses.ValueListItems.Add(statusName, statusName)
                If String.Equals(statusName, strStatus, StringComparison.CurrentCultureIgnoreCase) Then
                    strStatus = statusName
                End If
            Next
        End If
        carrierUrl = ZenneRixData.GetCarrierUrl(_currentAsset.ExternalCarrier, _asset.AssetId)

        dt.Rows.Add(Convert.ToInt32(DetailField.LastModified), ResourceValuesContext.Instance.GetString("last_modified"), _currentAsset.ScanDate.ToString)
        dt.Rows.Add(Convert.ToInt32(DetailField.Status), ResourceValuesContext.Instance.GetString("status"), strStatus)
        dt.Rows.Add(Convert.ToInt32(DetailField.CurrentId), $"{ResourceValuesContext.Instance.GetString("current_location")} ({ResourceValuesContext.Instance.GetString("id")})", GetNameDisplay(_currentAsset.CurrentId))
        dt.Rows.Add(Convert.ToInt32(DetailField.DestinationId), $"{ResourceValuesContext.Instance.GetString("destination")} ({ResourceValuesContext.Instance.GetString("id")})", GetNameDisplay(_currentAsset.DestinationId))
        dt.Rows.Add(Convert.ToInt32(DetailField.DestinationId), $"{ResourceValuesContext.Instance.GetString("owner")} ({ResourceValuesContext.Instance.GetString("id")})", GetNameDisplay(_currentAsset.OwnerId))
        dt.Rows.Add(Convert.ToInt32(DetailField.Carrier), ResourceValuesContext.Instance.GetString("carrier"), _currentAsset.ExternalCarrier, carrierUrl)
        dt.Rows.Add(Convert.ToInt32(DetailField.ParentId), ResourceValuesContext.Instance.GetString("parent_id"), _currentAsset.ParentId)
        dt.Rows.Add(Convert.ToInt32(DetailField.ManifestId), ResourceValuesContext.Instance.GetString("manifest_id"), _currentAsset.ManifestId)
        dt.Rows.Add(Convert.ToInt32(DetailField.ClientName), ResourceValuesContext.Instance.GetString("client_name"), _currentAsset.ClientName)
        dt.Rows.Add(Convert.ToInt32(DetailField.OriginalAssetId), ResourceValuesContext.Instance.GetString("original_assetid"), _currentAsset.OriginalAssetId)
        If Not String.IsNullOrEmpty(_currentAsset.LocationLink) Then
            dt.Rows.Add(Convert.ToInt32(DetailField.GpsLocation), ResourceValuesContext.Instance.GetString("location"), "View in Google Maps", _currentAsset.LocationLink)
        End If
        dt.AcceptChanges()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        RaiseEvent CloseButtonClicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Detaches DetailGrid before clearing the data set, so the grid is not left bound to tables
    ''' being emptied. It then disposes of the shown images and unbinds the history grid.
    ''' </summary>
    Public Sub Clear()
        If Not _dsVars Is Nothing Then
            ' show null to get data
            DetailGrid.DataSource = Nothing
            _dsVars.Clear()
            _dsVars = Nothing
        End If

        ClearPhoto()
        ClearSignature()

        AssetHistoryGrid.DataSource = Nothing

        _asset = Nothing
    End Sub

    ''' <summary>
    ''' Rebinds DetailGrid to the new tab's table. This raises DetailGrid_InitializeLayout and
    ''' InitializeRow, which read SelectedDetails to set up editors, so the tab must already be
    ''' selected when they run.
    ''' </summary>
    Private Sub ItemDetailTabStrip_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles ItemDetailTabStrip.SelectedTabChanged
        Dim currentTab = DirectCast(e.Tab.Tag, DetailTab)
        Dim table = GetVarsDataTable(currentTab)
        DetailGrid.DataSource = table
    End Sub

    ''' <summary>
    ''' Builds the update request from the current history record and the edited tables. It sends
    ''' the machine name as client name and the current UTC time as both dates.
    ''' </summary>
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        'update
        Dim req As UpdateAssetData = New UpdateAssetData()

        Dim asset = New AssetRecord()
        req.Asset = asset
        asset.AssetID = _asset.AssetId

        asset.CurrentID = _currentAsset.CurrentId
        asset.DestinationID = _currentAsset.DestinationId
        asset.ClientName = Environment.MachineName
        asset.Date = DateTime.UtcNow
        asset.CurrentDate = asset.[Date]
        asset.ExternalCarrier = _currentAsset.ExternalCarrier
        asset.IntraUsername = AssetManifest.Current.IntraUsername
        asset.OwnerID = _currentAsset.OwnerId
        asset.OriginalAssetId = _currentAsset.OriginalAssetId

        'Status and Parent Id if status changed
        If _dsVars.Tables.Contains(DetailTab.Details.ToString()) Then
            Dim detailTable = _dsVars.Tables(DetailTab.Details.ToString())
            For Each dv In detailTable.Rows
                Dim detailRow = DirectCast(dv, DataRow)
                Dim field = DirectCast(Convert.ToInt32(detailRow("ID")), DetailField)
                Select Case field
                    Case DetailField.Status
                        asset.Status = Convert.ToString(detailRow("Value"))
                    Case DetailField.ParentId
                        Dim val = Convert.ToString(detailRow("Value"))
                        If Not String.IsNullOrEmpty(val) Then
                            asset.ParentID = val
                        End If
                End Select
            Next
        End If
        Dim deletedItemVars = New List(Of Integer)()
        'vars
        'Item Var
        Dim dtItemVar = GetVarsDataTable(DetailTab.ItemVar)
        ' Empty values are sent as Nothing. Rows marked Deleted are not sent as values but
        ' collected into DeleteItemVars.
        For Each dr As DataRow In dtItemVar.Rows
            Dim varId = Convert.ToInt32(dr("ID"))
            Dim val = Convert.ToString(dr("Value"))

            Dim deleted As Boolean = False
            If Not Convert.IsDBNull(dr(COL_ISDELETED)) Then
                deleted = Convert.ToBoolean(dr(COL_ISDELETED))
            End If

            If String.IsNullOrEmpty(val) Then val = Nothing
            If Not deleted Then
                asset.ItemVars.SetValue(varId, val)
            Else
                deletedItemVars.Add(varId)
            End If
        Next
        req.DeleteItemVars = deletedItemVars.ToArray()

        'History Var
        Dim dtHistoryVar = GetVarsDataTable(DetailTab.HistoryVar)
        ' Every history var row is sent with its current value, including those the user did not
        ' change.
        For Each dr As DataRow In dtHistoryVar.Rows
            Dim varId = Convert.ToInt32(dr("ID"))
            Dim val = Convert.ToString(dr("Value"))
            If String.IsNullOrEmpty(val) Then val = Nothing
            asset.HistoryVars.SetValue(varId, val)
        Next

        asset.ProcessType = DesktopClientProcessType.AssetDetailsUpdate.ToString()
        ' The success message shows only after UpdateAsset returns. The tables are not re-accepted
        ' here, so HasChanges stays true after a save.
        ZenneRixData.UpdateAsset(req)

        MessageBox.Show(ResourceValuesContext.Instance.GetString("msg_asset_updated"), ResourceValuesContext.Instance.GetString("information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#Region "AssetHistory"
    ''' <summary>
    ''' Writes the bytes held in photoBytes to the chosen .jpg path. Nothing is written when no
    ''' bytes are held, and exceptions are swallowed without a message.
    ''' </summary>
    Private Sub miSaveItemImageAs_Click(sender As Object, e As EventArgs) Handles miSaveItemImageAs.Click
        Try
            Using sfd As New SaveFileDialog()
                sfd.Filter = "JPEG Image File|*.jpg"
                If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If photoBytes IsNot Nothing Then
                        File.WriteAllBytes(sfd.FileName, photoBytes)
                    End If
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SnapshotPictureBox_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SnapshotPictureBox.MouseDoubleClick
        Dim photoImage As System.Drawing.Image = Nothing
        Try

        Finally
            If Not photoImage Is Nothing Then
                photoImage.Dispose()
                photoImage = Nothing
            End If
        End Try
    End Sub

    Private Sub AssetHistoryGrid_AfterRowEditTemplateDisplayed(sender As Object, e As AfterRowEditTemplateDisplayedEventArgs) Handles AssetHistoryGrid.AfterRowEditTemplateDisplayed

    End Sub

    ''' <summary>
    ''' Hides row selectors, orders columns with a running position counter and adds unbound columns
    ''' only when absent. Later layouts reuse the existing columns instead of adding duplicates.
    ''' </summary>
    Private Sub AssetHistoryGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles AssetHistoryGrid.InitializeLayout
        Dim band As UltraGridBand = e.Layout.Bands(0)
        Dim iPosition As Integer = 0
        Dim col As UltraGridColumn = Nothing

        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.RowSelectors = DefaultableBoolean.False

        ' Set explicit header captions
        'Destination
        If Not band.Columns.Exists(COL_AH_DESTNAME) Then
            col = band.Columns.Add(COL_AH_DESTNAME)
        Else
            col = band.Columns(COL_AH_DESTNAME)
        End If
        col.Style = ColumnStyle.Edit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("destination_name")
        col.Hidden = False
        col.Header.VisiblePosition = iPosition
        iPosition += 1


        'Owner
        If Not band.Columns.Exists(COL_AH_OWNERNAME) Then
            col = band.Columns.Add(COL_AH_OWNERNAME)
        Else
            col = band.Columns(COL_AH_OWNERNAME)
        End If
        col.Style = ColumnStyle.Edit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("owner_name")
        col.Hidden = False
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        ' These columns come from the bound AssetHistoryDetailsDto, so they are looked up, not
        ' added.
        col = band.Columns("IntraUsername")
        col.Hidden = False
        col.Header.Caption = ResourceValuesContext.Instance.GetString("username")
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        col = band.Columns("ScanDate")
        col.Hidden = False
        col.Format = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
        col.CellActivation = Activation.NoEdit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("date_time")
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        col = band.Columns("Status")
        col.Hidden = False
        col.Header.Caption = ResourceValuesContext.Instance.GetString("status")
        col.Header.VisiblePosition = iPosition
        iPosition += 1


        ' Location
        If Not band.Columns.Exists(COL_AH_LOCATION) Then
            col = band.Columns.Add(COL_AH_LOCATION)
        Else
            col = band.Columns(COL_AH_LOCATION)
        End If
        col.Style = ColumnStyle.Edit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("location")
        col.Hidden = False
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        ' ParentId
        col = band.Columns("ParentId")
        col.Hidden = False
        col.Style = ColumnStyle.URL
        col.Header.Caption = ResourceValuesContext.Instance.GetString("parent_id")
        col.Header.VisiblePosition = iPosition
        iPosition += 1


        ' Asset Attachments column
        Dim hasAttachments As Boolean = False
        For Each record In _asset.History
            If (record.Attachments IsNot Nothing) AndAlso (record.Attachments.Count > 0) Then
                hasAttachments = True
                Exit For
            End If
        Next

        If hasAttachments Then
            If Not band.Columns.Exists(COL_AH_ATTACHMENTS) Then
                col = band.Columns.Add(COL_AH_ATTACHMENTS)
                col.Header.Caption = ResourceValuesContext.Instance.GetString("attachments")
                col.Hidden = False
            End If
            col.CellClickAction = CellClickAction.Edit
            col = band.Columns(COL_AH_ATTACHMENTS)
            col.Header.VisiblePosition = iPosition
            iPosition += 1
        End If


        'asset history vars
        Dim hVars = ZenneRixData.GetHistoryVars()
        For Each v In hVars
            If v.Enabled Then
                Dim key = COL_AH_HVAR + v.Id.ToString()
                'add if needed
                If Not band.Columns.Exists(key) Then
                    col = band.Columns.Add(key)
                Else
                    col = band.Columns(key)
                End If
                col.Style = ColumnStyle.Edit
                col.Header.Caption = v.Name
                col.Hidden = False
                col.Header.VisiblePosition = iPosition
                iPosition += 1
            End If
        Next
        ' Manifest Id
        col = band.Columns("ManifestId")
        col.Hidden = False
        col.ButtonDisplayStyle = ButtonDisplayStyle.Always

        col.CellClickAction = CellClickAction.Edit
        col.CellActivation = Activation.ActivateOnly
        col.Header.Caption = ResourceValuesContext.Instance.GetString("manifest")
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        ' Misc Cleanup
        band.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)
    End Sub


#Region "AssetHistoryGrid Attachments"

    ''' <summary>
    ''' Fills the unbound name, location and history var cells for each row. Values for vars that
    ''' are disabled, and so have no column, are skipped by the Exists check.
    ''' </summary>
    Private Sub AssetHistoryGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles AssetHistoryGrid.InitializeRow
        Dim detail As AssetHistoryDetailsDto = DirectCast(e.Row.ListObject, AssetHistoryDetailsDto)

        e.Row.Cells(COL_AH_DESTNAME).Value = ZenneRixData.GetRecipientName(detail.DestinationId)
        e.Row.Cells(COL_AH_OWNERNAME).Value = ZenneRixData.GetRecipientName(detail.OwnerId)

        e.Row.Cells(COL_AH_LOCATION).Value = ZenneRixData.GetRecipientName(detail.CurrentId)

        If detail.HistoryVars IsNot Nothing Then
            For Each kvp In detail.HistoryVars
                Dim key As String = COL_AH_HVAR + kvp.Key.ToString()
                'just set the value
                If e.Row.Cells.Exists(key) Then
                    e.Row.Cells(key).Value = Convert.ToString(kvp.Value)
                End If
            Next
        End If

        Dim manifestCell As UltraGridCell = e.Row.Cells("ManifestID")
        ConfigureManifestCellEditor(manifestCell)

        'skip reinitialize
        If Not e.ReInitialize Then
            If e.Row.Band.Columns.Exists(COL_AH_ATTACHMENTS) Then
                Dim attachmentsCell As UltraGridCell = e.Row.Cells(COL_AH_ATTACHMENTS)
                If (detail.Attachments IsNot Nothing) AndAlso (detail.Attachments.Count > 0) Then
                    attachmentsCell.Activation = Activation.AllowEdit

                    ' Each row with attachments gets its own card-view grid, hosted as the
                    ' drop-down of a read-only text editor. Its text reads like "3 attachments".
                    ' The attachments grid's layout, row and click handlers fill it and start
                    ' downloads.
                    Dim attachmentsGridView = New UltraGrid()
                    ' Attachments grid
                    AddHandler attachmentsGridView.InitializeLayout, New InitializeLayoutEventHandler(AddressOf AttachmentsGrid_InitializeLayout)
                    AddHandler attachmentsGridView.InitializeRow, New InitializeRowEventHandler(AddressOf AttachmentsGrid_InitializeRow)
                    AddHandler attachmentsGridView.ClickCell, New ClickCellEventHandler(AddressOf AttachmentsGrid_ClickCell)
                    attachmentsGridView.Text = ResourceValuesContext.Instance.GetString("attachments")
                    attachmentsGridView.Width = 500
                    attachmentsGridView.Height = 300
                    attachmentsGridView.DataSource = detail.Attachments

                    Dim attachmentsEditor As UltraTextEditor = New UltraTextEditor()
                    Dim dropdown As New DropDownEditorButton("DropDown")

                    dropdown.Control = attachmentsGridView
                    attachmentsEditor.ButtonsRight.Add(dropdown)
                    Dim attachmentsCount As Integer = detail.Attachments.Count

                    attachmentsEditor.Nullable = True
                    attachmentsEditor.ReadOnly = True
                    attachmentsEditor.Value = DBNull.Value

                    attachmentsCell.Value = attachmentsCount.ToString() & " " & ResourceValuesContext.Instance.GetString("attachments")
                    attachmentsEditor.Text = attachmentsCount.ToString() & " " & ResourceValuesContext.Instance.GetString("attachments")
                    attachmentsEditor.NullText = attachmentsCount.ToString() & " " & ResourceValuesContext.Instance.GetString("attachments")
                    attachmentsEditor.NullTextAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)

                    ZenneRixUiHelper.SetupGridSharedDisplayLayout(attachmentsGridView)
                    attachmentsCell.EditorComponent = attachmentsEditor
                Else
                    attachmentsCell.Style = ColumnStyle.Edit
                    attachmentsCell.Activation = Activation.Disabled
                    attachmentsCell.Value = $"<{ResourceValuesContext.Instance.GetString("no_attachments")}>"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the attachments column, a row with no attachments is simply selected and activated.
    ''' Elsewhere a left click on a link cell opens another details dialog for ParentID or runs a
    ''' manifest search for ManifestID. Column keys are compared without regard to case.
    ''' </summary>
    Private Sub AssetHistoryGrid_ClickCell(sender As Object, e As ClickCellEventArgs) Handles AssetHistoryGrid.ClickCell
        If e.Cell.Column.Key.Equals(COL_AH_ATTACHMENTS, StringComparison.OrdinalIgnoreCase) Then
            Dim detail As AssetHistoryDetailsDto = DirectCast(e.Cell.Row.ListObject, AssetHistoryDetailsDto)
            If detail.Attachments Is Nothing OrElse detail.Attachments.Count = 0 Then
                e.Cell.Selected = True
                AssetHistoryGrid.ActiveRow = e.Cell.Row
            End If
        Else
            If MouseButtons = MouseButtons.Left Then
                Dim cell = UltraGridHelper.GetClickedLinkCell(sender)
                If cell IsNot Nothing Then
                    If String.Equals(cell.Column.Key, "ParentID", StringComparison.OrdinalIgnoreCase) Then
                        Dim clickedParentId As String = cell.Text
                        If Not String.IsNullOrEmpty(clickedParentId) Then
                            IntraRuntimeHelper.ShowAssetDetailsDialog(Me.ParentForm, clickedParentId, False)
                        End If
                    ElseIf String.Equals(cell.Column.Key, "ManifestID", StringComparison.OrdinalIgnoreCase) Then
                        Dim clickedManifestId As String = cell.Text
                        SearchOnManifest(clickedManifestId)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shows attachments as cards with a single URL-style name column. InitializeRow fills that
    ''' column from each AssetFileDto.
    ''' </summary>
    Private Sub AttachmentsGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs)
        Dim gridView = DirectCast(sender, UltraGrid)
        Dim band As UltraGridBand = e.Layout.Bands(0)
        band.CardView = True
        band.CardSettings.AutoFit = True
        band.CardSettings.Style = CardStyle.VariableHeight
        band.CardSettings.ShowCaption = False

        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect

        Dim col As UltraGridColumn = Nothing

        Dim iPosition As Integer = 0

        'Load Name Column
        If Not band.Columns.Exists(COL_AT_NAME) Then
            col = band.Columns.Add(COL_AT_NAME)
        End If
        col.Style = ColumnStyle.URL
        col.Header.VisiblePosition = iPosition
        col.Header.Caption = ResourceValuesContext.Instance.GetString("Name")
        iPosition += 1
    End Sub

    Private Sub AttachmentsGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs)
        Dim fileDto As AssetFileDto = DirectCast(e.Row.ListObject, AssetFileDto)
        e.Row.Cells(COL_AT_NAME).Value = fileDto.Name
    End Sub


    ''' <summary>
    ''' Only clicks on the name link start a download. The file's metadata comes from the clicked
    ''' row's bound AssetFileDto.
    ''' </summary>
    Private Sub AttachmentsGrid_ClickCell(sender As Object, e As ClickCellEventArgs)
        Dim cell = UltraGridHelper.GetClickedLinkCell(sender)
        If cell IsNot Nothing Then
            If String.Equals(cell.Column.Key, COL_AT_NAME, StringComparison.OrdinalIgnoreCase) Then
                Dim meta = DirectCast(e.Cell.Row.ListObject, AssetFileDto)
                DownloadFile3(meta)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels downloads still queued for the previous row, so late images from it do not land,
    ''' then empties the snapshot box. Only the first link typed "signature" (compared without
    ''' regard to case) goes to the signature box, and every other link is queued as a snapshot.
    ''' </summary>
    Private Sub UpdateImages(record As AssetHistoryDetailsDto)
        _imageDownloader.CancelAll()

        Dim imageLinks = IntraDesktopServiceWebClient.Instance.GetImageLinks(record.Id.ToString())

        'remove all images
        SnapshotPictureBox.ClearImages()

        If (imageLinks IsNot Nothing) AndAlso (imageLinks.Count > 0) Then
            Dim signatureLink = imageLinks.Where(Function(link) String.Equals(link.ElvetixFileType, "signature", StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
            If signatureLink IsNot Nothing Then
                _imageDownloader.Add(signatureLink.Link, signatureLink)
            End If

            Dim snapshots = imageLinks.Where(Function(link) Not String.Equals(link.ElvetixFileType, "signature", StringComparison.OrdinalIgnoreCase))
            For Each link In snapshots
                _imageDownloader.Add(link.Link, link)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Runs when a history row is activated. It disposes of the old images and shows the "no
    ''' signature" placeholder, which a downloaded signature replaces when one arrives.
    ''' </summary>
    Private Sub AssetHistoryGrid_AfterRowActivate(sender As Object, e As EventArgs) Handles AssetHistoryGrid.AfterRowActivate
        Dim grid = DirectCast(sender, UltraGrid)
        If grid.ActiveRow IsNot Nothing AndAlso grid.ActiveRow.IsDataRow Then
            Dim record = DirectCast(grid.ActiveRow.ListObject, AssetHistoryDetailsDto)
            ClearSignature()
            ClearPhoto()

            SetSignatureImage(SharedResourceHelper.AssetDetails_NoSignatureFound)

            UpdateImages(record)
        End If
    End Sub

#End Region


#Region "Asset Details Grid"

    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
    End Sub

    ''' <summary>
    ''' Sizes the picture box to fit the image inside the original signature bound before assigning
    ''' it.
    ''' </summary>
    Private Sub SetSignatureImage(sigImage As Image)
        Dim imageSize = ExpandToBound(sigImage.Size, MaxSignatureDimensions)
        SignaturePictureBox.Size = imageSize
        SignaturePictureBox.Image = sigImage
    End Sub

    ''' <summary>
    ''' Scales both sides by the smaller of the two axis ratios, so the aspect ratio is kept and the
    ''' result can grow as well as shrink. Source 200x100 in bound 100x80 gives 0.5, so the result
    ''' is 100x50. Source 50x20 gives 2, so the result is 100x40. A zero source side gives a ratio
    ''' of 0, and then the result is 0x0.
    ''' </summary>
    Private Shared Function ExpandToBound(ByVal src As Size, ByVal boundingBox As Size) As Size
        Dim scaleX = 0.0
        Dim scaleY = 0.0
        If src.Width <> 0 Then
            scaleX = CDbl(boundingBox.Width) / CDbl(src.Width)
        End If
        If src.Height <> 0 Then
            scaleY = CDbl(boundingBox.Height) / CDbl(src.Height)
        End If
        Dim scale = Math.Min(scaleX, scaleY)

        Return New Size(Convert.ToInt32(Math.Round(src.Width * scale)), Convert.ToInt32(Math.Round(src.Height * scale)))
    End Function

    ''' <summary>
    ''' Acts only on left clicks of link cells on the Details tab. Carrier and GPS rows open the URL
    ''' stored in their Tag through the shell. ParentId opens a details dialog. ManifestId searches
    ''' on the current record's manifest.
    ''' </summary>
    Private Sub DetailGrid_ClickCell(sender As Object, e As ClickCellEventArgs) Handles DetailGrid.ClickCell
        If MouseButtons = MouseButtons.Left Then
            Dim detailsTab = SelectedDetails
            Select Case detailsTab
                Case AssetDetailsControl.DetailTab.Details
                    Dim cell = UltraGridHelper.GetClickedLinkCell(sender)
                    If cell IsNot Nothing Then
                        Dim field = DirectCast(Convert.ToInt32(cell.Row.Cells("ID").Value), DetailField)
                        Select Case field
                            Case DetailField.Carrier, DetailField.GpsLocation
                                Dim url = Convert.ToString(cell.Row.Cells("Tag").Value)
                                If Not String.IsNullOrEmpty(url) Then
                                    Process.Start(url)
                                End If
                            Case DetailField.ParentId
                                Dim parentId As String = Convert.ToString(cell.Text)
                                IntraRuntimeHelper.ShowAssetDetailsDialog(Me, parentId)

                            Case DetailField.ManifestId
                                SearchOnManifest()
                        End Select
                    End If

            End Select
        End If
    End Sub

    Private Sub SearchOnManifest()
        SearchOnManifest(_currentAsset.ManifestId)
    End Sub

    'only way to report on manifest for now. should link to Search instead
    Private Sub ReportOnManifest()
        ReportOnManifest(_currentAsset.ManifestId)
    End Sub

    ''' <summary>
    ''' The report id and export format come from the client settings for the current screen mode.
    ''' The wait cursor is restored in Finally even if the report fails.
    ''' </summary>
    Private Sub ReportOnManifest(manifestId As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim defaultReportId = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).AlternateManifestReportId
            Dim manifestReportFormat = CType(ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportFormat, Elvetix.Contracts.Data.Reports.ReportExportFormatType)
            AssetManifest.RunManifestReport(defaultReportId, "Manifest Report", manifestReportFormat, manifestId, True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-clause search, ManifestId equals the given id, for the latest record per asset.
    ''' The row cap comes from the client settings, and each call uses a new GUID as its search id.
    ''' The results open in a modeless dialog titled like "&lt;manifest_id&gt; = 'M-1'".
    ''' </summary>
    Private Sub SearchOnManifest(manifestId As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dsResults As DataSet = Nothing

            Dim filter As New AdvancedSearchCriteria()
            filter.Name = "Manifest"

            Dim c = New List(Of AdvancedSearchClause)
            c.Add(New AdvancedSearchClause(New SearchFilterField(SearchFilterFields.ManifestId), SearchComparisonType.Equals, manifestId))
            filter.SearchClauses = c.ToArray()
            filter.Options = New SearchOptions() With {
                .MaxNumReturnRecords = ZenneRixData.GetClientSettings().Misc.SearchDefaultNumRecords,
                .AssetSearchType = AssetSearchType.Latest
            }

            filter.OutputFields = SearchOutputControl.GetDefaultSearchOutputs()

            dsResults = ZenneRixData.PerformSearch(filter, Guid.NewGuid().ToString())

            Dim f = New SearchResultsDialog()
            f.Title = ResourceValuesContext.Instance.GetString("manifest_id") & " = '" & manifestId & "'"
            f.AssignData(dsResults, filter)
            f.Show()
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' On right click, the row under the mouse becomes active, so the copy tool works on it. The
    ''' context menu opens at the click point even when no data row is under the mouse.
    ''' </summary>
    Private Sub DetailGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles DetailGrid.MouseUp
        Dim detailsGrid = DirectCast(sender, UltraGrid)
        If e.Button = MouseButtons.Right Then
            Dim row = UltraGridHelper.GetLastEnteredRow(detailsGrid)
            If row IsNot Nothing AndAlso row.IsDataRow Then
                ' The old selection is cleared only when the clicked row is not selected.
                If Not row.Selected Then
                    detailsGrid.Selected.Rows.Clear()
                    detailsGrid.Refresh()
                End If
                detailsGrid.ActiveRow = row
            End If
            _detailGridContextMenu.ShowPopup(detailsGrid.PointToScreen(e.Location), detailsGrid)
        End If
    End Sub

    'special function to reinitializa layout.
    Private Sub DetailGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DetailGrid.InitializeLayout
        Dim band As UltraGridBand = e.Layout.Bands(0)
        band.ColHeadersVisible = False

        'default showing data
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.RowSizing = RowSizing.Fixed
        e.Layout.Override.RowSelectors = DefaultableBoolean.False
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.BorderStyleRow = UIElementBorderStyle.None
        Dim iPosition As Integer = 0

        Dim col As UltraGridColumn = Nothing

        'Name
        col = band.Columns("Name")
        col.Hidden = False
        col.Header.VisiblePosition = iPosition
        col.CellActivation = Activation.NoEdit
        iPosition += 1
        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)

        'value
        col = band.Columns("Value")
        col.Hidden = False
        col.Header.VisiblePosition = iPosition
        iPosition += 1
        Select Case SelectedDetails
            Case DetailTab.HistoryVar, DetailTab.ItemVar
                col.CellActivation = If(CanEdit, Activation.AllowEdit, Activation.NoEdit)
                col.ButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
            Case DetailTab.DestinationVar, DetailTab.OwnerVar
                col.CellActivation = Activation.NoEdit
                col.ButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter

            Case DetailTab.Details
                col.CellActivation = Activation.AllowEdit
                col.ButtonDisplayStyle = ButtonDisplayStyle.Always

        End Select
        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)

        ' The delete button column is created once and kept. It is shown only on the ItemVar tab
        ' and hidden on the others, and it is never created when editing is not allowed.
        If CanEdit Then
            'see if column exists
            Dim deleteColumn As UltraGridColumn = Nothing
            If Not band.Columns.Exists(COL_DELETE) Then
                deleteColumn = band.Columns.Add(COL_DELETE)
                deleteColumn.Style = ColumnStyle.Button
                deleteColumn.Width = 20
                deleteColumn.MinWidth = deleteColumn.Width
                deleteColumn.MaxWidth = deleteColumn.Width
                deleteColumn.ButtonDisplayStyle = ButtonDisplayStyle.Always
                deleteColumn.CellActivation = Activation.ActivateOnly
                deleteColumn.Header.Caption = String.Empty
                deleteColumn.Header.Fixed = True
                deleteColumn.AutoSizeMode = ColumnAutoSizeMode.None
                Dim deleteAppearance = New Appearance()
                deleteAppearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)
                deleteColumn.CellButtonAppearance = deleteAppearance
                deleteColumn.SortIndicator = SortIndicator.Disabled
            Else
                deleteColumn = band.Columns(COL_DELETE)
            End If
            iPosition += 1
            deleteColumn.Header.VisiblePosition = iPosition

            Select Case SelectedDetails
                Case DetailTab.ItemVar
                    deleteColumn.Hidden = False
                    e.Layout.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                Case Else
                    deleteColumn.Hidden = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Chooses each Value cell's editor for the current tab. Owner and destination rows return
    ''' early with the column defaults. Item and history vars look up their allowed values by var id
    ''' first.
    ''' </summary>
    Private Sub DetailGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles DetailGrid.InitializeRow
        Dim id = Convert.ToInt32(e.Row.Cells("ID").Value)
        Dim dv As DataView = Nothing

        Dim cellName = e.Row.Cells("Name")
        Dim cellValue = e.Row.Cells("Value")

        Dim sDisplayText As String = Nothing
        Dim sDataValue As String = Nothing

        Select Case SelectedDetails
            Case DetailTab.ItemVar
                dv = ZenneRixData.GetItemVarValues(id)
                sDisplayText = "DisplayText"
                sDataValue = "DataValue"
            Case DetailTab.HistoryVar
                dv = ZenneRixData.GetHistoryVarValues(id)
                sDisplayText = "HistoryVarValueName"
                sDataValue = "HistoryVarValueName" 'History Vars has no id's
            Case DetailTab.OwnerVar
                Return
            Case DetailTab.DestinationVar
                Return
        End Select
        cellValue.AccessibilityObject.Name = cellName.Text & " Value"
        Select Case SelectedDetails
            Case DetailTab.ItemVar
                ' Item var editors follow the var's value type. Boolean uses the shared True/False
                ' list, DateTime a short-date editor, Numeric an integer style and Link a URL
                ' style. Any other type gets plain text, or an editable drop-down when allowed
                ' values exist.
                Dim valueType = ZenneRixData.GetItemVars()(id).ValueType
                Select Case valueType
                    Case Elvetix.Core.Vars.ElvetixVarValueType.Boolean
                        cellValue.Style = ColumnStyle.DropDownList
                        cellValue.ValueList = _vlBoolean
                    Case Elvetix.Core.Vars.ElvetixVarValueType.DateTime
                        Dim editor = New UltraDateTimeEditor()
                        editor.FormatString = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                        cellValue.EditorComponent = editor
                    Case Elvetix.Core.Vars.ElvetixVarValueType.Numeric
                        cellValue.Style = ColumnStyle.Integer
                    Case Elvetix.Core.Vars.ElvetixVarValueType.Link
                        cellValue.Style = ColumnStyle.URL
                    Case Else 'case string
                        If dv Is Nothing OrElse dv.Count <= 0 Then
                            'Just get text value
                            cellValue.Style = ColumnStyle.Edit
                        Else
                            cellValue.Style = ColumnStyle.DropDown
                            Dim vl = New ValueList()
                            For Each drv As DataRowView In dv
                                Dim vlItem As ValueListItem = New ValueListItem()
                                If sDataValue IsNot Nothing Then
                                    vlItem.DataValue = drv.Row.Item(sDataValue)
                                End If
                                vlItem.DisplayText = Convert.ToString(drv.Row.Item(sDisplayText)) 'vlItem.DisplayText will be use for display
                                vl.ValueListItems.Add(vlItem)
                            Next
                            cellValue.ValueList = vl
                        End If
                End Select

            ' History var values have no separate ids, so the value name serves as both display
            ' text and data value. The DropDown style still accepts typed text.
            Case DetailTab.HistoryVar
                If dv Is Nothing OrElse dv.Count <= 0 Then
                    'Just get text value
                    cellValue.Style = ColumnStyle.Edit
                Else
                    cellValue.Style = ColumnStyle.DropDown
                    Dim vl = New ValueList()
                    For Each drv As DataRowView In dv
                        Dim vlItem As ValueListItem = New ValueListItem()
                        If sDataValue IsNot Nothing Then
                            vlItem.DataValue = drv.Row.Item(sDataValue) ' IF DataValue is blank, text value is Display text(value)
                        End If
                        vlItem.DisplayText = Convert.ToString(drv.Row.Item(sDisplayText)) 'vlItem.DisplayText will be use for display
                        vl.ValueListItems.Add(vlItem)
                    Next
                    cellValue.ValueList = vl
                End If
            ' Every Details cell starts read-only. Status opens up as a drop-down list only with
            ' CanEdit, and the manifest and parent id cells get their own editors. Carrier and GPS
            ' cells become links only when their Tag holds a URL.
            Case DetailTab.Details
                Dim field = DirectCast(Convert.ToInt32(e.Row.Cells("ID").Value), DetailField)
                cellValue.Activation = Activation.NoEdit
                Select Case field
                    Case DetailField.Status
                        If CanEdit Then
                            cellValue.Activation = Activation.AllowEdit
                            'add all values and highlight current location
                            cellValue.Style = ColumnStyle.DropDownList
                            cellValue.ValueList = vlStatuses
                        End If
                    Case DetailField.ManifestId
                        ConfigureManifestCellEditor(cellValue)
                    Case DetailField.ParentId
                        ConfigureParentIdCellEditor(cellValue)
                    Case DetailField.Carrier
                        Dim tagvalue As Object = e.Row.Cells("Tag").Value
                        If Convert.IsDBNull(tagvalue) OrElse tagvalue Is Nothing OrElse String.IsNullOrEmpty(DirectCast(tagvalue, String)) Then
                            'do nothing
                        Else
                            cellValue.Style = ColumnStyle.URL
                        End If
                    Case DetailField.GpsLocation
                        Dim tagvalue As Object = e.Row.Cells("Tag").Value
                        If Convert.IsDBNull(tagvalue) OrElse tagvalue Is Nothing OrElse String.IsNullOrEmpty(DirectCast(tagvalue, String)) Then
                            'do nothing
                        Else
                            cellValue.Style = ColumnStyle.URL
                        End If
                End Select
        End Select

        'Deleted
        If (CanEdit) Then
            Select Case SelectedDetails
                Case DetailTab.ItemVar
                    Dim strikeOut As Boolean = False
                    If Not Convert.IsDBNull(e.Row.GetCellValue(COL_ISDELETED)) Then
                        strikeOut = Convert.ToBoolean(e.Row.GetCellValue(COL_ISDELETED))
                    End If

                    Dim actionCell = e.Row.Cells(COL_DELETE)
                    If strikeOut Then
                        Dim buttonAppearance = New Appearance()
                        buttonAppearance.ImageHAlign = HAlign.Center
                        buttonAppearance.ImageVAlign = VAlign.Middle
                        buttonAppearance.ImageBackgroundStyle = ImageBackgroundStyle.Centered
                        buttonAppearance.Image = undoItemVarImage
                        actionCell.ButtonAppearance = buttonAppearance
                    Else
                        Dim buttonAppearance = New Appearance()
                        buttonAppearance.ImageHAlign = HAlign.Center
                        buttonAppearance.ImageVAlign = VAlign.Middle
                        buttonAppearance.ImageBackgroundStyle = ImageBackgroundStyle.Centered
                        buttonAppearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)
                        actionCell.ButtonAppearance = buttonAppearance
                    End If

                    e.Row.Appearance.FontData.Strikeout = If(strikeOut, DefaultableBoolean.True, DefaultableBoolean.False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Gives the manifest cell a new text editor with "search" and "report" buttons.
    ''' Manifest_EditorButtonClick tells them apart by key. The cell can be activated but not
    ''' edited.
    ''' </summary>
    Private Sub ConfigureManifestCellEditor(manifestCell As UltraGridCell)
        manifestCell.Style = ColumnStyle.Default
        manifestCell.Activation = Activation.ActivateOnly

        Dim textEditor As New Infragistics.Win.UltraWinEditors.UltraTextEditor

        Dim search As New Infragistics.Win.UltraWinEditors.EditorButton("search")
        search.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        search.Appearance.BackColor = Color.Transparent
        textEditor.ButtonsRight.Add(search)

        'Run Reports on selected
        Dim report As New Infragistics.Win.UltraWinEditors.EditorButton("report")
        report.Appearance.Image = SharedResourceHelper.Reports_16x16
        report.Appearance.BackColor = Color.Transparent
        textEditor.ButtonsRight.Add(report)

        AddHandler textEditor.EditorButtonClick, AddressOf Manifest_EditorButtonClick

        manifestCell.EditorComponent = textEditor
    End Sub

    ''' <summary>
    ''' Switches the ParentId cell from link display to plain editing. DetailsGrid_MouseClick sets
    ''' it when the edit button is clicked.
    ''' </summary>
    Private _parentIdCellIsInEditMode As Boolean = False

    ''' <summary>
    ''' In display mode the cell is a read-only formatted text editor, with an edit button only when
    ''' CanEdit. In edit mode the custom editor is removed, so the grid's default text editor takes
    ''' over.
    ''' </summary>
    Private Sub ConfigureParentIdCellEditor(parentIdCell As UltraGridCell)
        If _parentIdCellIsInEditMode Then
            'edit mode
            parentIdCell.Style = ColumnStyle.Edit
            parentIdCell.Activation = Activation.AllowEdit
            parentIdCell.EditorComponent = Nothing
            Return
        End If
        'display mode
        parentIdCell.Style = ColumnStyle.Default
        parentIdCell.Activation = Activation.NoEdit
        Dim textEditor As New UltraFormattedTextEditor()
        textEditor.TreatValueAs = FormattedLinkLabel.TreatValueAs.FormattedText
        If Me.CanEdit Then
            Dim edit As New EditorButton("editparentid")
            edit.Appearance.Image = SharedResourceHelper.Edit_14x12
            edit.Appearance.BackColor = Color.Transparent
            textEditor.ButtonsRight.Add(edit)
            textEditor.Tag = parentIdCell 'add reference so we can pass parent id first click cell to find
        End If
        parentIdCell.EditorComponent = textEditor
    End Sub

    ''' <summary>
    ''' Finds the editor button under the click by walking up the UI element tree from the hit
    ''' element. For the parent id edit button, it sets edit mode, refires InitializeRow on every
    ''' row so the cell drops its display editor, and then puts the active cell into edit mode.
    ''' </summary>
    Private Sub DetailsGrid_MouseClick(sender As Object, e As MouseEventArgs)
        Dim grid = DirectCast(sender, UltraGrid)
        Dim element = grid.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        Dim buttonKey As String = Nothing
        While (element IsNot Nothing)
            If TypeOf (element) Is EditorButtonUIElement Then
                buttonKey = DirectCast(element, EditorButtonUIElement).Button.Key
                Exit While
            End If
            element = element.Parent
        End While
        If buttonKey = "editparentid" Then
            _parentIdCellIsInEditMode = True
            grid.Rows.Refresh(RefreshRow.FireInitializeRow)
            grid.PerformAction(UltraGridAction.EnterEditMode)
        End If
    End Sub

    Private Sub ParentIdEditorButton_MouseEnterElement(sender As Object, e As UIElementEventArgs)

    End Sub


    ''' <summary>
    ''' The cell's text comes from the editor's context when that is a grid cell. Otherwise the
    ''' manifest id stays Nothing and is passed on as is.
    ''' </summary>
    Private Sub Manifest_EditorButtonClick(sender As Object, e As EditorButtonEventArgs)
        Dim key = e.Button.Key
        Dim manifestId As String = Nothing
        If TypeOf e.Context Is UltraGridCell Then
            Dim cell = DirectCast(e.Context, UltraGridCell)
            manifestId = cell.Text
        End If
        If key = "search" Then
            SearchOnManifest(manifestId)
        ElseIf key = "report" Then
            ReportOnManifest(manifestId)
        End If
    End Sub

#End Region

#Region "Signature and Snapshot"

    ''' <summary>
    ''' Maps between the selected tab and its DetailTab Tag. The setter selects the first tab with a
    ''' matching tag and does nothing when none matches.
    ''' </summary>
    Private Property SelectedDetails As DetailTab
        Get
            Return DirectCast(ItemDetailTabStrip.SelectedTab.Tag, DetailTab)
        End Get
        Set(value As DetailTab)
            For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In ItemDetailTabStrip.Tabs
                If DirectCast(tab.Tag, DetailTab) = value Then
                    tab.Selected = True
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' The image is detached before it is disposed, so the box never paints a disposed image.
    ''' </summary>
    Private Sub ClearSignature()
        If SignaturePictureBox.Image IsNot Nothing Then
            Dim img = SignaturePictureBox.Image
            SignaturePictureBox.Image = Nothing
            img.Dispose()
        End If
    End Sub

    Private Sub ClearPhoto()
        If SnapshotPictureBox.Image IsNot Nothing Then
            Dim img = SnapshotPictureBox.Image
            SnapshotPictureBox.Image = Nothing
            img.Dispose()
        End If
    End Sub

#End Region

#Region "Download and Images "
    Private lblDownloadLink As UltraFormattedLinkLabel
    Private pnlDownloadLink As UltraStatusPanel

    Private ctlDownloadProgress As DownloadingFileProgressControl

    ''' <summary>
    ''' Creates the progress-bar panel on first call and returns the same panel after that.
    ''' </summary>
    Private Function InitDownloadStatusBar() As UltraStatusPanel
        If Not UltraStatusBar1.Panels.Exists("DownloadProgress") Then
            Dim statusBarPanel As New UltraStatusPanel() With
                {
                    .Key = "DownloadProgress",
                    .Style = PanelStyle.ProgressBar
                }
            statusBarPanel.ProgressBarInfo.Minimum = 0
            UltraStatusBar1.Panels.Add(statusBarPanel)
        End If
        Return UltraStatusBar1.Panels("DownloadProgress")
    End Function

    ''' <summary>
    ''' Downloads an attachment record by streaming the service response into the chosen file in
    ''' chunks, advancing the progress bar by each chunk's byte count. The extension for the save
    ''' filter comes from the name, or else from Extension, with any leading dot removed, so ".pdf"
    ''' gives "File|*.pdf". On error the message is shown and no link label appears.
    ''' </summary>
    Private Sub DownloadFile2(fileMeta As AssetAttachmentRecord)
        Using sfd As New SaveFileDialog()
            Dim ext = Path.GetExtension(fileMeta.Name)
            If String.IsNullOrEmpty(ext) Then ext = fileMeta.Extension
            If ext?.StartsWith(".") Then ext = ext.Substring(1)
            sfd.Filter = $"File|*.{ext}"
            sfd.FileName = fileMeta.Name
            Dim result = sfd.ShowDialog(Me)
            If (result = Windows.Forms.DialogResult.OK) Then
                Dim targetFilepath = sfd.FileName

                HideDownloadedLinkLabel()
                ShowDownloadingProgressScreen()

                ctlDownloadProgress.Filename = Path.GetFileName(targetFilepath)
                ctlDownloadProgress.Minimum = 0
                ctlDownloadProgress.Maximum = Convert.ToInt32(fileMeta.Size)
                ctlDownloadProgress.Value = 0
                ' Lets the progress panel paint before the download blocks the UI thread.
                Application.DoEvents()
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Dim downloadResult = IntraDesktopServiceWebClient.Instance.DownloadFile(fileMeta.FileGuid, Nothing)
                    Using targetStream = New FileStream(targetFilepath, FileMode.Create)
                        Dim buffer = New Byte(4091) {}
                        Dim bytes = 0

                        Do
                            bytes = downloadResult.FileContent.Read(buffer, 0, buffer.Length)
                            targetStream.Write(buffer, 0, bytes)
                            ctlDownloadProgress.Value += bytes
                            UltraStatusBar1.Update()
                        Loop While bytes > 0
                    End Using
                Catch ex As Exception
                    DisplayAndHandleError(ex, "An error occurred trying to download the file: " & fileMeta.Name)
                    Return
                Finally
                    CloseDownloadingProgressScreen()
                    Cursor.Current = Cursors.Default
                End Try

                ShowDownloadedLinkLabel(targetFilepath)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Unlike DownloadFile2, the service writes straight into the open file stream, so the progress
    ''' bar only jumps to its maximum once the call returns. The maximum is the returned file size
    ''' when known.
    ''' </summary>
    Private Sub DownloadFile3(fileMeta As AssetFileDto)
        Using sfd As New SaveFileDialog()
            Dim ext = Path.GetExtension(fileMeta.Name)
            If ext?.StartsWith(".") Then ext = ext.Substring(1)
            sfd.Filter = $"File|*.{ext}"
            sfd.FileName = fileMeta.Name

            Dim result = sfd.ShowDialog(Me)
            If (result = Windows.Forms.DialogResult.OK) Then
                Dim targetFilepath = sfd.FileName

                HideDownloadedLinkLabel()
                ShowDownloadingProgressScreen()

                ctlDownloadProgress.Filename = Path.GetFileName(targetFilepath)
                ctlDownloadProgress.Minimum = 0
                ctlDownloadProgress.Value = 0
                Application.DoEvents()
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Using targetStream = New FileStream(targetFilepath, FileMode.Create)
                        Dim downloadResult = IntraDesktopServiceWebClient.Instance.DownloadFile(fileMeta.FileGuid, targetStream)
                        If downloadResult.FileSize.HasValue Then
                            ctlDownloadProgress.Maximum = Convert.ToInt32(downloadResult.FileSize)
                        End If
                        ctlDownloadProgress.Value = ctlDownloadProgress.Maximum
                        UltraStatusBar1.Update()
                    End Using

                Catch ex As Exception
                    DisplayAndHandleError(ex, "An error occurred trying to download the file: " & fileMeta.Name)
                    Return
                Finally
                    CloseDownloadingProgressScreen()
                    Cursor.Current = Cursors.Default
                End Try

                ShowDownloadedLinkLabel(targetFilepath)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The link label and its status panel are created on first use and reused. The label's Tag
    ''' holds the path for lblOpenLink_LinkClicked. File names over 23 characters are cut to 23 plus
    ''' "...". The file's associated icon is serialized, base64-encoded and embedded in the label's
    ''' formatted text. The "open" and "show" link refs match the click handler's cases.
    ''' </summary>
    Public Sub ShowDownloadedLinkLabel(filepath As String)
        If lblDownloadLink Is Nothing Then
            lblDownloadLink = New UltraFormattedLinkLabel
            lblDownloadLink.AutoSize = True
            If ZenneRixUiHelper.UseTheme Then
                lblDownloadLink.Appearance.BackColor = Color.Transparent
                lblDownloadLink.Appearance.ForeColor = Color.White
                lblDownloadLink.LinkAppearance.ForeColor = Color.Orange
            End If
            lblDownloadLink.Appearance.TextVAlign = VAlign.Middle
            lblDownloadLink.Appearance.ImageVAlign = VAlign.Middle

            lblDownloadLink.LinkAppearance.FontData.Bold = DefaultableBoolean.True
            lblDownloadLink.VisitedLinkAppearance = lblDownloadLink.LinkAppearance

            AddHandler lblDownloadLink.LinkClicked, AddressOf lblOpenLink_LinkClicked

            pnlDownloadLink = New UltraStatusPanel() With
            {
                .Style = PanelStyle.Control
            }
            pnlDownloadLink.Control = lblDownloadLink
            UltraStatusBar1.Panels.Add(pnlDownloadLink)
        End If
        lblDownloadLink.Tag = filepath

        'Use icon
        Dim fileName = Path.GetFileName(filepath)
        Dim maxLen = 23
        If fileName.Length > maxLen Then
            fileName = fileName.Substring(0, maxLen) & "..."
        End If

        'Set image
        Dim base64Icon As String
        Using icon = TalriTia.Windows.Drawing.IconEx.ExtractAssociatedIcon(filepath, TalriTia.Windows.Drawing.IconEx.IconSize.Small)
            Using bmp = icon.ToBitmap()
                Dim formatter As System.Runtime.Serialization.IFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                Using ms = New MemoryStream()
                    formatter.Serialize(ms, bmp)
                    ms.Position = 0
                    base64Icon = Convert.ToBase64String(ms.GetBuffer())
                End Using
            End Using
        End Using
        lblDownloadLink.Value = $"<img style=""width:16px; height:16px;"" data=""{base64Icon}""/>Downloaded: {fileName} <a href=""open"">Open</a>, <a href=""show"">Show in folder</a>"
        pnlDownloadLink.Visible = True
        lblDownloadLink.Refresh()

        ' The panel is fixed to the label's measured width plus a small margin, so the status bar
        ' does not resize it.
        pnlDownloadLink.SizingMode = PanelSizingMode.Fixed
        pnlDownloadLink.Width = lblDownloadLink.Bounds.Width + 4
    End Sub

    Public Sub HideDownloadedLinkLabel()
        If (pnlDownloadLink IsNot Nothing) Then
            pnlDownloadLink.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' "open" starts the file through the shell, so its associated program opens it. "show" opens
    ''' the containing folder. Any failure is shown as an error message, and the cursor is always
    ''' restored.
    ''' </summary>
    Private Sub lblOpenLink_LinkClicked(sender As Object, e As FormattedLinkLabel.LinkClickedEventArgs)
        Dim filepath As String = DirectCast(sender, Control).Tag.ToString()
        Select Case e.LinkRef
            Case "open"
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Using proc = New Diagnostics.Process()
                        proc.StartInfo.UseShellExecute = True
                        proc.StartInfo.FileName = filepath
                        proc.Start()
                    End Using
                Catch ex As Exception
                    MessageBoxHelper.ShowErrorMessage(Me, "An error occurred opening the file: '" & filepath & "'", ex)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            Case "show"
                Dim justPath As String = Path.GetDirectoryName(filepath)
                Try
                    Cursor.Current = Cursors.WaitCursor
                    TalriTia.Windows.Utils.GlobalUtils.OpenTargetDirectory(justPath, Path.GetFileName(filepath))
                Catch ex As Exception
                    MessageBoxHelper.ShowErrorMessage(Me, "An error occurred opening the target directory: '" & justPath & "'", ex)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' True only when a vars table holds rows changed since their last AcceptChanges, which means
    ''' user edits.
    ''' </summary>
    Private Function HasChanges() As Boolean
        Return _dsVars IsNot Nothing AndAlso _dsVars.HasChanges()
    End Function

#End Region

#Region "Asset Details Report Export"
    Private Sub PrintAssetButton_Click(sender As Object, e As EventArgs) Handles PrintAssetButton.Click
        RunAssetDetailsReport()
    End Sub

    ''' <summary>
    ''' Runs the report chosen in the client settings for the current asset. Errors are displayed,
    ''' not thrown.
    ''' </summary>
    Private Sub RunAssetDetailsReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            IntraRuntimeHelper.RunAssetDetailsReport(ZenneRixData.GetClientSettings().Main.AssetDetailsReport, True, _asset.AssetId)
        Catch ex As Exception
            DisplayAndHandleError(ex, "An error occurred while attempting to run the Asset Report.")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Form Shown and Load"
    ''' <summary>
    ''' The progress control is created inside pnlFull and held in ctlDownloadProgress until
    ''' CloseDownloadingProgressScreen releases it. The download methods read it in between.
    ''' </summary>
    Private Sub ShowDownloadingProgressScreen()
        ctlDownloadProgress = IntraRuntimeHelper.ShowProgressPanel(Of DownloadingFileProgressControl)(pnlFull)
    End Sub

    Private Sub CloseDownloadingProgressScreen()
        IntraRuntimeHelper.CloseProgressPanel(ctlDownloadProgress)
        ctlDownloadProgress = Nothing
    End Sub

    ''' <summary>
    ''' Captured at Load, once the designer size is final and before any signature resizes the box.
    ''' </summary>
    Private Sub AssetDetailsControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaxSignatureDimensions = SignaturePictureBox.Size
    End Sub
#End Region

#Region "Reports Control"
    ''' <summary>
    ''' Replaces the print button with a split drop-down button of the same bounds, text and anchor,
    ''' whose click still runs the report. Its popup holds an export format submenu and, when
    ''' reports exist, a radio group of a Default entry (Tag Nothing) plus one entry per report with
    ''' its id as Tag. ToolClick saves the choice, and BeforeToolDropdown checks the saved one.
    ''' </summary>
    Private Sub InitializeRunReportsControl()
        Dim dt = ZenneRixData.GetAssetDetailsReportNames()
        Dim dropDown As New UltraDropDownButton
        AddHandler dropDown.Click, AddressOf PrintAssetButton_Click
        dropDown.Anchor = PrintAssetButton.Anchor
        dropDown.Bounds = PrintAssetButton.Bounds
        dropDown.Text = PrintAssetButton.Text
        dropDown.Style = SplitButtonDisplayStyle.Default
        pnlDetails.ClientArea.Controls.Add(dropDown)
        pnlDetails.ClientArea.Controls.Remove(PrintAssetButton)

        Dim miRunReports = New PopupMenuTool(KEY_RUN_REPORT_TOOL)
        UltraToolbarsManager1.Tools.Add(miRunReports)
        dropDown.PopupItem = miRunReports

        'export format
        Dim exportFormatOptionSet As OptionSet = UltraToolbarsManager1.OptionSets(UltraToolbarsManager1.OptionSets.Add(True, "AssetDetailsReportExportFormat.Options"))
        Dim exportFormatTool As New PopupMenuTool(KEY_ASSET_DETAILS_EXPORT_FORMAT_TOOL)

        exportFormatTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("export_format")
        UltraToolbarsManager1.Tools.Add(exportFormatTool)

        Dim allExportFormats = ReportExportFormatDialog.GetAllExportFormats()
        For Each exportFormat In allExportFormats
            Dim formatName = ReportExportFormatDialog.GetExportFormatName(exportFormat)
            Dim formatImage = ReportExportFormatDialog.GetExportFormatImage(exportFormat)

            Dim toolExportFormat = New StateButtonTool("AssetDetailsExportFormat." & exportFormat.ToString())
            toolExportFormat.OptionSet = exportFormatOptionSet
            toolExportFormat.SharedProps.Tag = exportFormat
            toolExportFormat.SharedProps.Caption = formatName
            toolExportFormat.SharedProps.AppearancesSmall.Appearance.Image = formatImage

            UltraToolbarsManager1.Tools.Add(toolExportFormat)

            exportFormatTool.Tools.AddTool(toolExportFormat.Key)
        Next
        miRunReports.Tools.AddTool(exportFormatTool.Key).InstanceProps.IsFirstInGroup = True

        If (dt IsNot Nothing) AndAlso (dt.Count > 0) Then
            Dim sep = New LabelTool(Guid.NewGuid().ToString())
            sep.SharedProps.Caption = "Reports"
            UltraToolbarsManager1.Tools.Add(sep)
            miRunReports.Tools.AddTool(sep.Key)

            Dim optionSet As OptionSet = UltraToolbarsManager1.OptionSets(UltraToolbarsManager1.OptionSets.Add(True, "AssetDetailsReports.Options"))
            Dim miDefault = New StateButtonTool("AssetDetailsReports.Default")
            miDefault.SharedProps.Caption = $"<{ResourceValuesContext.Instance.GetString("default")}>"
            miDefault.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("default_asset_details_report")
            miDefault.SharedProps.Tag = Nothing
            miDefault.OptionSet = optionSet
            UltraToolbarsManager1.Tools.Add(miDefault)
            miRunReports.Tools.AddTool(miDefault.Key)

            Dim count = 0
            For Each row In dt
                Dim reportName = Convert.ToString(row("ReportName"))
                Dim reportDesc = Convert.ToString(row("ReportDescription"))
                Dim reportId = Convert.ToInt32(row("ID"))
                Dim miReport = New StateButtonTool("AssetDetailsReports." & reportId.ToString())
                miReport.SharedProps.Caption = reportName
                miReport.SharedProps.ToolTipText = reportDesc
                miReport.SharedProps.Tag = reportId
                miReport.OptionSet = optionSet
                UltraToolbarsManager1.Tools.Add(miReport)
                miRunReports.Tools.AddTool(miReport.Key)
                count += 1
            Next
        End If

    End Sub

#End Region

#Region "Children Grid"
    Private Sub gridChildItems_ClickCell(sender As Object, e As ClickCellEventArgs) Handles gridChildItems.ClickCell
        If MouseButtons = MouseButtons.Left Then
            Dim cell = UltraGridHelper.GetClickedLinkCell(sender)
            If cell IsNot Nothing Then
                If String.Equals(cell.Column.Key, Elvetix.Core.Utilities.EnumEx.GetDeclaredName(SearchFilterFields.AssetId), StringComparison.OrdinalIgnoreCase) Then
                    ' the asset id 
                    Dim clickedAssetId As String = cell.Text
                    IntraRuntimeHelper.ShowAssetDetailsDialog(Me.ParentForm, clickedAssetId, False)
                End If
            End If
        End If
    End Sub

    Private Sub gridChildItems_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles gridChildItems.InitializeLayout
        Dim band As UltraGridBand = e.Layout.Bands(0)
        Dim iPosition As Integer = 0
        Dim col As UltraGridColumn = Nothing

        'Allow cell selection
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect
        e.Layout.Override.SelectTypeCol = SelectType.Extended
        e.Layout.Override.SelectTypeRow = SelectType.Extended
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        col = band.Columns(Elvetix.Core.Utilities.EnumEx.GetDeclaredName(SearchFilterFields.AssetId))
        col.Hidden = False
        col.Header.Caption = ResourceValuesContext.Instance.GetString("asset_id")
        col.Style = ColumnStyle.URL
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        col = band.Columns(Elvetix.Core.Utilities.EnumEx.GetDeclaredName(SearchFilterFields.Status))
        col.Hidden = False
        col.Header.Caption = ResourceValuesContext.Instance.GetString("status")
        col.Header.VisiblePosition = iPosition
        iPosition += 1

        ' Scan Date
        Dim fmt = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
        col = band.Columns(Elvetix.Core.Utilities.EnumEx.GetDeclaredName(SearchFilterFields.ScanDate))
        col.Hidden = False
        col.Format = fmt
        col.Editor.DataFilter = New TalriTia.Infragistics.Win.LocalizeDate_DataFilter(True)
        col.CellActivation = Activation.NoEdit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("date_time")
        col.Header.VisiblePosition = iPosition
        iPosition += 1
        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)

    End Sub
#End Region


#Region "Details tab toolbars"

    ''' <summary>
    ''' Copies the active detail row's value to the clipboard, or stores the picked report id or
    ''' export format in the client settings. The report prefix includes the dot, so the popup's own
    ''' key does not match it.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim key = e.Tool.Key
        If key = "copy" Then
            If DetailGrid.ActiveRow IsNot Nothing Then
                Dim cell = DetailGrid.ActiveRow.Cells("Value")
                Clipboard.SetData(DataFormats.StringFormat, cell.Value)
            End If
        ElseIf key.StartsWith("AssetDetailsReports.", StringComparison.OrdinalIgnoreCase) Then
            Dim reportId = DirectCast(e.Tool.SharedProps.Tag, Integer?)
            ZenneRixData.GetClientSettings().Main.AssetDetailsReport = reportId
        ElseIf key.StartsWith(KEY_ASSET_DETAILS_EXPORT_FORMAT_TOOL) Then
            Dim exportFormat = Convert.ToInt32(e.Tool.SharedProps.Tag)
            ZenneRixData.GetClientSettings().Main.AssetDetailsReportFormat = exportFormat
        End If
    End Sub

    ''' <summary>
    ''' Checks the menu entry that matches the saved setting before the menu opens. When the saved
    ''' report id is Nothing, the Default entry's Nothing tag equals it, so Default is checked.
    ''' Tools without the report prefix, such as the label and the format submenu, are skipped.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolDropdown(sender As Object, e As BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        Dim key = e.Tool.Key
        If key.Equals(KEY_RUN_REPORT_TOOL, StringComparison.OrdinalIgnoreCase) Then
            Dim miRunReporTool = DirectCast(e.Tool, PopupMenuTool)
            Dim defaultReportId = ZenneRixData.GetClientSettings().Main.AssetDetailsReport

            For Each tool In miRunReporTool.Tools
                If tool.Key.StartsWith(KEY_RUN_REPORT_TOOL) Then
                    Dim reportId = DirectCast(tool.SharedProps.Tag, Integer?)
                    If reportId.Equals(defaultReportId) Then
                        DirectCast(tool, StateButtonTool).Checked = True
                        Exit For
                    End If
                End If
            Next
        ElseIf key.Equals(KEY_ASSET_DETAILS_EXPORT_FORMAT_TOOL) Then
            Dim miExportFormaTool = DirectCast(e.Tool, PopupMenuTool)
            Dim exportFormat = ZenneRixData.GetClientSettings().Main.AssetDetailsReportFormat

            For Each tool In miExportFormaTool.Tools
                Dim toolExportFormatValue = Convert.ToInt32(tool.SharedProps.Tag)
                If exportFormat = toolExportFormatValue Then
                    DirectCast(tool, StateButtonTool).Checked = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' On the ItemVar tab, toggles the row's Deleted flag, treating DBNull as false. It then
    ''' refires InitializeRow so the strike-through and button icon update. The change marks the
    ''' table as changed, and UpdateButton_Click later sends the id in DeleteItemVars.
    ''' </summary>
    Private Sub DetailGrid_ClickCellButton(sender As Object, e As CellEventArgs) Handles DetailGrid.ClickCellButton
        Dim detailsTab = SelectedDetails
        If detailsTab = DetailTab.ItemVar Then
            ' Deleted
            If String.Equals(e.Cell.Column.Key, COL_DELETE, StringComparison.OrdinalIgnoreCase) Then

                Dim detailsGrid = DirectCast(sender, UltraGrid)
                Dim oldVal = e.Cell.Row.GetCellValue(COL_ISDELETED)
                Dim strikeOut = False
                If Not Convert.IsDBNull(oldVal) Then
                    strikeOut = Convert.ToBoolean(oldVal)
                End If

                e.Cell.Row.Cells(COL_ISDELETED).Value = Not strikeOut
                Dim t = DirectCast(detailsGrid.DataSource, DataTable)
                e.Cell.Row.Refresh(RefreshRow.FireInitializeRow)

            End If
        End If
    End Sub
#End Region

#Region "Signature Tooltip"
    ''' <summary>
    ''' Shows the current signature image in a tooltip while the mouse is over the box. It does
    ''' nothing when no image is set.
    ''' </summary>
    Private Sub SignaturePictureBox_MouseEnter(sender As Object, e As EventArgs) Handles SignaturePictureBox.MouseEnter
        If SignaturePictureBox.Image IsNot Nothing Then
            signatureImageTooltip.CustomToolTipImage = SignaturePictureBox.Image
            signatureImageTooltip.Show()
        End If
    End Sub

    Private Sub SignaturePictureBox_MouseLeave(sender As Object, e As EventArgs) Handles SignaturePictureBox.MouseLeave
        signatureImageTooltip.Hide()
    End Sub
#End Region
End Class
