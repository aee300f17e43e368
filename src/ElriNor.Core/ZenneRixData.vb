' Holds the desktop client's session-wide data cache and wraps the calls it makes to the desktop
' service. LoadAllData fetches every data part in one service call and stores the DataSets and var
' descriptions in module fields. Most getters then read those fields, building DataViews, settings
' objects and per-key caches lazily on first use. Several add and update methods call the service
' and then patch the matching local table, so lookups see the change without a reload. Value list
' and history var additions stay local as Added rows until PostProcessManifest reports the
' non-temporary ones and accepts them. LoadAllData must run before the getters that dereference
' these fields, and ClearAllData drops the cached state so the next session loads again.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports Elvetix.Contracts
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Carrier
Imports Elvetix.Contracts.Data.License
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Contracts.Security
Imports Elvetix.Core
Imports Elvetix.Core.Configuration.AppSettings
Imports Elvetix.Core.Configuration.Settings
Imports Elvetix.Core.Vars
Imports Elvetix.Core.Win.UI

Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Contracts.Data.DesktopClient
Imports Elvetix.Contracts.Services

Public Module ZenneRixData

#Region "Private Data Members"

    ''' <summary>
    ''' The DataSets below are filled by LoadAllData and shared by every caller for the session;
    ''' getters read them directly, so they are Nothing until that load runs and again after
    ''' ClearAllData.
    ''' </summary>
    Private _dsSavedSearches As DataSet = Nothing
    Private _dsRecipients As DataSet = Nothing
    Private _dsProfileConfig As DataSet = Nothing
    Private _dsClientConfig As DataSet = Nothing
    Private _dsCarrierList As DataSet = Nothing
    Private _dsLabelNames As DataSet = Nothing
    Private _dsAdvRels As DataSet = Nothing
    Private _dsStatuses As DataSet = Nothing
    ''' <summary>
    ''' Var description collections for item, history and recipient vars; an item var entry links to
    ''' a value list through ValueListId, which GetItemVarValues and AddItemVarValue follow.
    ''' </summary>
    Private _itemVars As IntraVarDescriptionCollection = Nothing
    Private _historyVars As IntraVarDescriptionCollection = Nothing
    Private _recipVars As IntraVarDescriptionCollection = Nothing
    ''' <summary>
    ''' Holds the values of every value list in one table, told apart by ValueListID;
    ''' GetValueListValues builds per-list views over it and AddItemVarValue appends locally added
    ''' values to it.
    ''' </summary>
    Private _dsValueListValues As DataSet = Nothing
    Private _valueListDescriptions As ValueListDescription() = Nothing

    Private _appSettings As SpeedConsoleAppSettings
    Private _clientConfigSettings As ClientSettings
    Private _profileConfigSettings As ProfileSettings
    ' This hashtable should only be used for Value Lists
    Private _hshValueListValuesCache As Dictionary(Of Integer, DataView)
    Private _customVersion As CustomVersion
    Private _cachedLabels As Dictionary(Of Integer, Byte())
    Private _licenseInfo As LicenseInfo
    ''' <summary>
    ''' Saved search records fetched once by GetSavedSearches; the per-type lists in
    ''' _hshSavedSearchCache hold the same record objects, so both must be kept in step on add and
    ''' delete.
    ''' </summary>
    Private _savedSearches As BindingList(Of SearchCriteriaRecord)

    ''' <summary>
    ''' History var values for all history vars in one table keyed by HistoryVarID, with sorted
    ''' per-var views cached in _hshHistoryVarValuesCache.
    ''' </summary>
    Private _dsHistoryVarValues As DataSet
    Private _hshHistoryVarValuesCache As Dictionary(Of Integer, DataView)

    ''' <summary>
    ''' Views over the recipients table, built lazily by the recipient view getters; ClearRecipients
    ''' disposes them whenever the underlying table is replaced.
    ''' </summary>
    Private _dvRecipPeople As DataView
    Private _dvRecipPlaces As DataView
    Private _dvRecipAll As DataView
    Private _dsReports As DataSet
    ''' <summary>
    ''' Rows of the report names table grouped by report area when LoadAllData runs; a row can
    ''' appear in more than one list when IsInArea accepts it for several areas.
    ''' </summary>
    Private _lsManifestReports As List(Of DataRow)
    Private _lsSearchExportReports As List(Of DataRow)
    Private _lsAssetDetailsReports As List(Of DataRow)
    ''' <summary>
    ''' Screen layout records, edited locally by AddScreenLayout and sent in bulk by
    ''' UpdateScreenLayouts.
    ''' </summary>
    Private _dsScreenLayouts As DataSet
#End Region

    ''' <summary>
    ''' Loads all of the data that needs to exist in memory for the application to run smoothly during it's active session.
    ''' </summary>
    ''' <remarks>This method only needs to be called one time by the data initialization window, and should not be called a second time.</remarks>
    Public Sub LoadAllData()
        ' A single service call returns every data part; the rest of the method only stores and
        ' prepares its pieces.
        Dim inData = IntraDesktopServiceProxy.Instance.Service.GetDesktopClientData(ElriNorDataParts.All)
        _serverInfo = inData.ServerInfo

        _dsRecipients = inData.Recipients
        If _dsRecipients IsNot Nothing Then
            ' The recipients table is renamed to Recipients here and in LoadRecipients, so the
            ' table has the same name whichever call filled it.
            _dsRecipients.Tables(0).TableName = "Recipients"
        End If

        _itemVars = inData.ItemVars
        _recipVars = inData.RecipVars
        _historyVars = inData.HistoryVars

        _dsValueListValues = inData.ValueListValues
        _valueListDescriptions = inData.ValueLists

        _dsHistoryVarValues = inData.HistoryVarValues
        ' The per-id view caches start empty for each load; the capacities 20 and 10 are only
        ' initial sizes, and the dictionaries grow as more ids are requested.
        _hshValueListValuesCache = New Dictionary(Of Integer, DataView)(20)
        _hshHistoryVarValuesCache = New Dictionary(Of Integer, DataView)(10)

        ' Recipient views are reset so the lazy getters build fresh views over the newly loaded
        ' recipients table instead of keeping one from an earlier load.
        _dvRecipPeople = Nothing
        _dvRecipPlaces = Nothing
        _dvRecipAll = Nothing

        ' Adds a Boolean IsTemp column with a default of True to both locally editable value
        ' tables. AddItemVarValue and AddHistoryVarValue set it on each row they touch, and the
        ' GetAutoAdded methods read it to leave temporary additions out of what is sent after a
        ' manifest submit. These lines assume the service returned both DataSets.
        _dsValueListValues.Tables(0).Columns.Add("IsTemp", GetType(Boolean)).DefaultValue = True
        _dsHistoryVarValues.Tables(0).Columns.Add("IsTemp", GetType(Boolean)).DefaultValue = True

        _dsProfileConfig = inData.ProfileConfig
        ' Client config must be stored before FilterAdvancedRelationships runs below, because that
        ' filter reads the enabled relation list through GetClientSettings, which builds its
        ' settings from this table.
        _dsClientConfig = inData.ClientConfig
        _dsStatuses = inData.Statuses
        _dsCarrierList = inData.CarrierList
        _dsLabelNames = inData.LabelNames
        _licenseInfo = inData.LicenseAuthInfo
        _dsAdvRels = inData.AdvancedRelationships
        ' Drops advanced relationships that the client settings do not enable; when the enabled
        ' list is empty or missing, every relationship is kept.
        FilterAdvancedRelationships(_dsAdvRels)
        _dsScreenLayouts = inData.ScreenLayoutNames

        _dsReports = inData.ReportNames

        ' The report lists stay Nothing when the service returned no report names, so the three
        ' report name getters return Nothing in that case.
        If _dsReports IsNot Nothing Then
            _lsManifestReports = CreateReportList(_dsReports.Tables(0), "Manifest")
            _lsAssetDetailsReports = CreateReportList(_dsReports.Tables(0), "Asset Details")
            _lsSearchExportReports = CreateReportList(_dsReports.Tables(0), "Search Export")
        End If

        CustomVersion = inData.CustomVersion
    End Sub

    ''' <summary>
    ''' Walks every report row and keeps those whose ReportArea text IsInArea accepts for the given
    ''' area; the list holds the table's own rows, not copies, so a change to one shows in the
    ''' report table too.
    ''' </summary>
    Private Function CreateReportList(dtReports As DataTable, area As String) As List(Of DataRow)
        Dim lst = New List(Of DataRow)

        For Each r As DataRow In dtReports.Rows
            If Elvetix.Core.ZenneRixDbSchema.Tables.Reports.IsInArea(Convert.ToString(r("ReportArea")), area) Then
                lst.Add(r)
            End If
        Next

        Return lst
    End Function

    Public Property ProfileName As String

    ''' <summary>
    ''' Used for retrieving warehouse profiles, carrier lists, and other values presented to the user.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetAppSettings(Optional bRefresh As Boolean = False) As SpeedConsoleAppSettings
        ' With bRefresh the cached settings object is discarded and a new one is constructed
        ' below; otherwise the same instance is returned on every call.
        If bRefresh Then
            _appSettings = Nothing
        End If
        If _appSettings Is Nothing Then
            _appSettings = New SpeedConsoleAppSettings()
        End If
        Return _appSettings
    End Function

    Public Function GetClientSettings() As ClientSettings
        ' Built once from the client config table for the signed-in user's profile and reused
        ' until ClearAllData resets it; it needs the config table, which only LoadAllData
        ' supplies.
        If _clientConfigSettings Is Nothing Then
            _clientConfigSettings = New ClientSettings(ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID, _dsClientConfig.Tables(0))
        End If

        Return _clientConfigSettings
    End Function

    Public Function GetClientSetting(key As IntraField(Of ClientSettingsKey)) As String
        ' Reads from the settings object that GetClientSettings creates, so that method must have
        ' run first; this one does not build it.
        Dim val = _clientConfigSettings.GetValue(key)
        Dim att = Elvetix.Core.Configuration.Descriptions.ZenneRixSettingsKeyAttribute.GetAttribute(key.Field)
        ' Keys without a settings-key attribute yield Nothing, because no setting description can
        ' be looked up for them.
        If att Is Nothing Then Return Nothing

        Dim desc = Elvetix.Core.Configuration.SettingHelper.GetDesktopSettingDescriptions()(att.Key)

        ' Dropdown settings backed by an enum are returned as the enum's numeric value, so a
        ' member whose underlying value is 2 comes back as "2" rather than its name; every other
        ' value goes through Convert.ToString.
        If val IsNot Nothing AndAlso val.GetType().IsEnum AndAlso desc.ValueType = Elvetix.Core.Configuration.Descriptions.SettingValueType.Dropdown Then
            Dim intVal = Convert.ToInt32(val)
            Return intVal.ToString()
        Else
            Return Convert.ToString(val)
        End If
    End Function

    Public Function GetClientSettingsPerScreen(mode As DesktopClientProcessType) As IClientPerScreenSettings
        Select Case mode
            Case DesktopClientProcessType.Receive
                Return _clientConfigSettings.Receive
            Case DesktopClientProcessType.Sort
                Return _clientConfigSettings.Sort
            Case DesktopClientProcessType.ToDo
                Return _clientConfigSettings.ToDo
            Case Else
                Throw New ArgumentException("Invalid Asset Manifset Mode: " & mode.ToString)
        End Select
    End Function

    Public Function GetProfileSettings() As ProfileSettings
        ' Built lazily in the same way as the client settings, from the profile config table and
        ' the current profile id.
        If _profileConfigSettings Is Nothing Then
            _profileConfigSettings = New ProfileSettings(ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID, _dsProfileConfig.Tables(0))
        End If

        Return _profileConfigSettings
    End Function
    ''' <summary>
    ''' Obsolte
    ''' </summary>
    Public ReadOnly Property IsTouchModeEnabled As Boolean
        Get
            ' Always False; no code path here enables it.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Settable only inside this module; LoadAllData assigns it from the loaded data.
    ''' </summary>
    Public Property CustomVersion() As CustomVersion
        Get
            Return _customVersion
        End Get
        Private Set(ByVal value As CustomVersion)
            _customVersion = value
        End Set
    End Property

    Private _serverInfo As ZenneRixServerInformation
    ''' <summary>
    ''' Assigned only by LoadAllData and reset by ClearAllData.
    ''' </summary>
    Public ReadOnly Property ServerInfo As ZenneRixServerInformation
        Get
            Return _serverInfo
        End Get
    End Property

    Public Function GetHistoryVars() As IntraVarDescriptionCollection
        Return _historyVars
    End Function
    Public Function GetRecipVars() As IntraVarDescriptionCollection
        Return _recipVars
    End Function
    Public Function GetItemVars() As IntraVarDescriptionCollection
        Return _itemVars
    End Function

    ''' <summary>
    ''' These table getters return the first table of the loaded DataSet itself, so callers share
    ''' the cached table and any change they make to it; they need LoadAllData to have run.
    ''' </summary>
    Public Function GetStatuses() As DataTable
        Return _dsStatuses.Tables(0)
    End Function
    Public Function GetCarrierList() As DataTable
        Return _dsCarrierList.Tables(0)
    End Function

    Private _dvCarrierList As DataView

    Public Function GetSortedCarrierList() As DataView
        ' The sorted view is created once and reused; because it is a DataView over the live
        ' carrier table, carriers added later by AddCustomCarrier also appear in it, in
        ' CarrierName order.
        If _dvCarrierList Is Nothing Then
            _dvCarrierList = New DataView(_dsCarrierList.Tables(0))
            _dvCarrierList.Sort = "CarrierName ASC"
        End If

        Return _dvCarrierList

    End Function

    Public Function GetLabelNames() As DataTable
        Return _dsLabelNames.Tables(0)
    End Function

    Public Function GetCarrierUrl(carrierName As String, assetId As String) As String
        ' Returns Nothing when the name is empty or has no matching carrier code, so callers get
        ' either a complete tracking address or none.
        If String.IsNullOrEmpty(carrierName) Then Return Nothing

        Dim carrierCode = GetCarrierCode(carrierName)
        If String.IsNullOrEmpty(carrierCode) Then Return Nothing

        Return String.Format("https://tracking.example/track?cc={0}&tn={1}", carrierCode, assetId)
    End Function

    Public Function GetCarrierCode(carrierName As String) As String
        'Find the carrier in the list
        Dim filter As String = String.Format("{0} = '{1}'", "CarrierName", EscapeDataString(carrierName))
        ' The name sits inside single quotes in the DataTable filter, which is why
        ' EscapeDataString doubles any quote in it; if several rows share a name, only the first
        ' match is used.
        Dim rows As DataRow() = GetCarrierList().Select(filter)
        If rows Is Nothing OrElse rows.Length <= 0 Then Return Nothing

        Return Convert.ToString(rows(0)("CarrierCode"))
    End Function

    Public Function GetLabelName(labelId As Integer) As String
        ' Label ids are numeric, so the filter needs no quoting: id 12 gives the expression
        ' Label_ID = 12.
        Dim filter As String = String.Format("{0} = {1}", "Label_ID", labelId)
        Dim rows As DataRow() = GetLabelNames().Select(filter)
        If rows Is Nothing OrElse rows.Length <= 0 Then Return Nothing
        Return Convert.ToString(rows(0)("Label_Name"))
    End Function

    Public Sub RefreshRecipients()
        ' Refreshing only clears the local recipients; the next GetRecipients call fetches them
        ' again from the service.
        ClearRecipients()
    End Sub
    Private Sub ClearRecipients()
        ' The DataSet is cleared and the views are disposed before every field is set to Nothing,
        ' so the lazy getters rebuild both the table and its views on next use.
        If _dsRecipients IsNot Nothing Then _dsRecipients.Clear()

        If _dvRecipAll IsNot Nothing Then _dvRecipAll.Dispose()
        If _dvRecipPeople IsNot Nothing Then _dvRecipPeople.Dispose()
        If _dvRecipPlaces IsNot Nothing Then _dvRecipPlaces.Dispose()
        _dvRecipAll = Nothing
        _dvRecipPeople = Nothing
        _dvRecipPlaces = Nothing
        _dsRecipients = Nothing
    End Sub

    Public Sub ClearAllData()
        ' ClearRecipients and ClearAdvancedRelationships run first so their views and tables are
        ' released by the same code used elsewhere; the blocks below clear each remaining cache
        ' and drop its reference, returning the module to its state before LoadAllData.
        ClearRecipients()

        ClearAdvancedRelationships()
        ' The settings objects are dropped so GetClientSettings and GetProfileSettings rebuild
        ' them from freshly loaded config tables.
        _clientConfigSettings = Nothing
        _profileConfigSettings = Nothing

        If _savedSearches IsNot Nothing Then
            _savedSearches.Clear()
            _savedSearches = Nothing
        End If
        If _hshSavedSearchCache IsNot Nothing Then
            _hshSavedSearchCache.Clear()
            _hshSavedSearchCache = Nothing
        End If

        If _hshValueListValuesCache IsNot Nothing Then
            _hshValueListValuesCache.Clear()
            _hshValueListValuesCache = Nothing
        End If

        If _hshHistoryVarValuesCache IsNot Nothing Then
            _hshHistoryVarValuesCache.Clear()
            _hshHistoryVarValuesCache = Nothing
        End If

        If _licenseInfo IsNot Nothing Then
            _licenseInfo = Nothing
        End If

        If _dsSavedSearches IsNot Nothing Then
            _dsSavedSearches.Clear()
            _dsSavedSearches = Nothing
        End If


        If _dsProfileConfig IsNot Nothing Then
            _dsProfileConfig.Clear()
            _dsProfileConfig = Nothing
        End If

        If _dsClientConfig IsNot Nothing Then
            _dsClientConfig.Clear()
            _dsClientConfig = Nothing
        End If

        ' The sorted carrier view is disposed before its table is cleared, so no view outlives the
        ' data it sorts.
        If _dvCarrierList IsNot Nothing Then
            _dvCarrierList.Dispose()
            _dvCarrierList = Nothing
        End If
        If _dsCarrierList IsNot Nothing Then
            _dsCarrierList.Clear()
            _dsCarrierList = Nothing
        End If

        If _dsLabelNames IsNot Nothing Then
            _dsLabelNames.Clear()
            _dsLabelNames = Nothing
        End If

        If _dsAdvRels IsNot Nothing Then
            _dsAdvRels.Clear()
            _dsAdvRels = Nothing
        End If

        If _cachedLabels IsNot Nothing Then
            _cachedLabels.Clear()
            _cachedLabels = Nothing
        End If

        If _dsStatuses IsNot Nothing Then
            _dsStatuses.Clear()
            _dsStatuses = Nothing
        End If

        If _itemVars IsNot Nothing Then
            _itemVars.Clear()
            _itemVars = Nothing
        End If

        If _historyVars IsNot Nothing Then
            _historyVars.Clear()
            _historyVars = Nothing
        End If

        If _recipVars IsNot Nothing Then
            _recipVars.Clear()
            _recipVars = Nothing
        End If

        If _serverInfo IsNot Nothing Then
            _serverInfo = Nothing
        End If

        If _dsValueListValues IsNot Nothing Then
            _dsValueListValues.Clear()
            _dsValueListValues = Nothing
        End If

        If _dsHistoryVarValues IsNot Nothing Then
            _dsHistoryVarValues.Clear()
            _dsHistoryVarValues = Nothing
        End If

        If _dsScreenLayouts IsNot Nothing Then
            _dsScreenLayouts.Clear()
            _dsScreenLayouts = Nothing
        End If

        If _hshHistoryVarValuesCache IsNot Nothing Then
            _hshHistoryVarValuesCache.Clear()
            _hshHistoryVarValuesCache = Nothing
        End If

        If _valueListDescriptions IsNot Nothing Then
            _valueListDescriptions = Nothing
        End If
    End Sub

    Public Function LoadRecipients(recipientFilter As RecipientFilterClause()) As DataSet
        ' Replaces the cached recipients with a filtered set, so the recipient views and local
        ' lookups then see only that subset until the next clear.
        ClearRecipients()
        _dsRecipients = GetRecipients(recipientFilter)
        _dsRecipients.Tables(0).TableName = "Recipients"
        Return _dsRecipients
    End Function

    Public Function GetRecipients(recipientFilter As RecipientFilterClause()) As DataSet
        ' Always a server call, and the result is not stored, unlike in LoadRecipients.
        Return IntraDesktopServiceProxy.Instance.Service.GetFilteredRecipients(recipientFilter)
    End Function

    Public Function GetItemVarValues(itemVarNumber As Integer) As DataView

        ' Returns Nothing for unknown item vars, disabled ones or ones without a value list;
        ' otherwise it delegates to the cached value list view.
        If Not _itemVars.Contains(itemVarNumber) Then Return Nothing

        If Not _itemVars(itemVarNumber).Enabled Then Return Nothing

        Dim valueListNumber = _itemVars(itemVarNumber).ValueListId
        If Not valueListNumber.HasValue Then Return Nothing

        Return GetValueListValues(valueListNumber.Value)

    End Function
    ''' <summary>
    ''' Returns a dataview of the value list values associated 
    ''' with the specified value list ID.
    ''' </summary>
    ''' <param name="valueListId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetValueListValues(ByVal valueListId As Integer) As DataView
        'Only check the value cache
        If _hshValueListValuesCache.ContainsKey(valueListId) Then
            ' A cache hit returns the same DataView object every time, so a sort or filter change
            ' one caller makes to it is seen by every other caller.
            Return _hshValueListValuesCache(valueListId)
        End If

        ' On a miss, builds a view over the shared values table filtered to this list, for example
        ' ValueListID = 7, sorted by DisplayOrder; because the view is live, values that
        ' AddItemVarValue adds later to list 7 appear in it without a rebuild.
        Dim dv As New DataView(_dsValueListValues.Tables(0))
        Dim filter As String = String.Format("{0} = {1}", "ValueListID", valueListId)
        dv.RowFilter = filter

        dv.Sort = "DisplayOrder ASC"

        _hshValueListValuesCache.Add(valueListId, dv)
        Return dv
    End Function

    ''' <summary>
    ''' Indicates whether a new value was added to the history var values 
    ''' list.
    ''' </summary>
    ''' <param name="historyVarNumber"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddHistoryVarValue(ByVal historyVarNumber As Integer, ByVal value As String, bIsTemp As Boolean) As Boolean
        ' Looks for an existing value of this history var by name; the value is quoted, so
        ' EscapeDataString doubles any single quote and A'B is searched as 'A''B'.
        Dim filter As String = String.Format("{0} = {1} AND {2} = '{3}'", "HistoryVarID", historyVarNumber, "HistoryVarValueName", EscapeDataString(value))

        Dim table As DataTable = _dsHistoryVarValues.Tables(0)
        Dim rows As DataRow() = table.Select(filter)
        ' Existing values are not duplicated: only their IsTemp flag is updated, and False tells
        ' the caller that nothing was added.
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            rows(0)("IsTemp") = bIsTemp
            Return False
        End If

        ' New rows are stamped with the current user's profile and left in the Added state;
        ' PostProcessManifest later reads and accepts them.
        Dim newRow As DataRow = table.NewRow
        newRow("HistoryVarID") = historyVarNumber
        newRow("HistoryVarValueName") = value
        newRow("ProfileID") = ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID
        newRow("IsTemp") = bIsTemp

        newRow.Table.Rows.Add(newRow)

        Return True
    End Function

    ''' <summary>
    ''' Returns a dataview of all the values for the specified history var.
    ''' </summary>
    ''' <param name="historyVarNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHistoryVarValues(ByVal historyVarNumber As Integer) As DataView
        'Only check the value cache
        If _hshHistoryVarValuesCache.ContainsKey(historyVarNumber) Then
            ' Cached views are shared per history var id, in the same way as the value list cache.
            Return _hshHistoryVarValuesCache(historyVarNumber)
        End If

        ' Built over the shared history values table and sorted by value name, so rows added by
        ' AddHistoryVarValue show up in the view.
        Dim dv As New DataView(_dsHistoryVarValues.Tables(0))
        Dim filter As String = String.Format("{0} = {1}", "HistoryVarID", historyVarNumber)
        dv.RowFilter = filter

        dv.Sort = "HistoryVarValueName ASC"

        _hshHistoryVarValuesCache.Add(historyVarNumber, dv)
        Return dv
    End Function

    Public Function GetRecipients() As DataTable
        ' Fetched lazily with a single DataReady equals "1" filter the first time it is needed
        ' after a clear; when LoadAllData supplied a table, no call is made.
        If _dsRecipients Is Nothing Then

            Dim recipientFilter As New List(Of RecipientFilterClause)
            recipientFilter.Add(New RecipientFilterClause(RecipientFilterField.DataReady, SearchComparisonType.Equals, "1"))

            _dsRecipients = IntraDesktopServiceProxy.Instance.Service.GetFilteredRecipients(recipientFilter.ToArray)


        End If
        Return _dsRecipients.Tables(0)
    End Function

    Public Function GetRecipPersonsView() As DataView
        If _dvRecipPeople Is Nothing Then
            _dvRecipPeople = New DataView(GetRecipients)
            ' Convert.ToInt32(True) is 1 and Convert.ToInt32(False) is 0, so this view keeps rows
            ' with Dynamic = 1 and the locations view keeps rows with Dynamic = 0.
            _dvRecipPeople.RowFilter = String.Format("{0} = {1}", "Dynamic", Convert.ToInt32(True))
        End If

        Return _dvRecipPeople
    End Function

    Public Function GetAllRecipientsView() As DataView
        If _dvRecipAll Is Nothing Then
            ' An unfiltered view over the same table, cached like the other two.
            _dvRecipAll = New DataView(GetRecipients)
        End If

        Return _dvRecipAll
    End Function

    Public Function GetRecipLocationsView() As DataView
        If _dvRecipPlaces Is Nothing Then
            _dvRecipPlaces = New DataView(GetRecipients)
            _dvRecipPlaces.RowFilter = String.Format("{0} = {1}", "Dynamic", Convert.ToInt32(False))
        End If

        Return _dvRecipPlaces
    End Function

    Public Function GetRecipient(empId As String) As DataRow

        ' An empty id returns Nothing without any lookup, local or remote.
        If String.IsNullOrEmpty(empId) Then Return Nothing

        Dim escapedEmpId As String = EscapeDataString(empId)

        Dim rows As DataRow() = Nothing
        Dim filter As String = String.Format("{0} = '{1}'", "EmpID", escapedEmpId)
        rows = GetRecipients().Select(filter)
        ' A local miss falls back to a server query; the server's row belongs to its own DataSet
        ' and is not added to the local recipients table, so later lookups for that id go to the
        ' server again.
        If rows.Length <= 0 Then
            'Not on client. Look on server.
            Return GetRecipientFromServer(empId)
        End If

        Return rows(0)

    End Function
    Public Function GetRecipientFromServer(empId As String) As DataRow

        ' Builds a one-clause EmpId equals filter and returns the first row of the result, or
        ' Nothing when the service returns no table or no rows.
        Dim recipientFilter As New List(Of RecipientFilterClause)
        Dim recipFilter As New RecipientFilterClause

        recipFilter.ComparisonType = SearchComparisonType.Equals
        recipFilter.Field = RecipientFilterField.EmpId
        recipFilter.FilterValue = empId

        recipientFilter.Add(recipFilter)

        Dim dsRecipient As DataSet = GetRecipients(recipientFilter.ToArray)

        If dsRecipient.Tables.Count <= 0 OrElse dsRecipient.Tables(0).Rows.Count <= 0 Then
            Return Nothing
        End If

        Return dsRecipient.Tables(0).Rows(0)

    End Function
    Public Function GetRecipientRecord(empId As String) As RecipientRecord
        Dim row = GetRecipient(empId)
        If row Is Nothing Then Return Nothing
        ' Wraps the row found by the local or server lookup, or returns Nothing when neither finds
        ' it.
        Return New RecipientRecord(row)
    End Function
    Public Function DoesRecipientExistLocal(ByVal empId As String) As Boolean
        GetRecipient(empId)

        ' Unlike DoesRecipientExist, the answer comes only from the local table, so a recipient
        ' known only to the server gives False.
        If String.IsNullOrEmpty(empId) Then Return False

        empId = EscapeDataString(empId)

        Dim rows As DataRow() = Nothing
        Dim filter As String = String.Format("{0} = '{1}'", "EmpID", empId)
        rows = GetRecipients().Select(filter)
        If rows Is Nothing OrElse rows.Length <= 0 Then
            Return False
        End If


        Return True
    End Function

    Public Function DoesRecipientExist(empId As String) As Boolean
        ' True when either the local table or the server has the id.
        Dim row = GetRecipient(empId)
        Return row IsNot Nothing
    End Function

    Public Function GetRecipientName(empId As String) As String
        Dim row = GetRecipient(empId)
        If row Is Nothing Then Return Nothing
        ' Returns the FullName column of whichever row was found.
        Return Convert.ToString(row("FullName"))
    End Function

    ''' <summary>
    ''' Adds a recipient to be stored on the server.
    ''' </summary>
    ''' <param name="recip">Defines the name of the recipient</param>
    ''' <returns>A new datarow containing the record for the recipient following a successful save of the recipient.
    ''' The datarow includes the recipientNumber as assigned by the server.</returns>
    ''' <remarks></remarks>
    Public Function AddRecipient(recip As RecipientRecord) As AddNewRecipientReturn
        ' The service result is returned as is; the local copy is only patched when recipients are
        ' already loaded, since otherwise the next GetRecipients call fetches them anyway.
        Dim response = IntraDesktopServiceProxy.Instance.Service.AddRecipient(recip)
        If response Is Nothing OrElse _dsRecipients Is Nothing Then Return response

        'Setup enough of the row so that it doesn't have to be reloaded from the server periodically
        Dim row As DataRow = _dsRecipients.Tables(0).NewRow()
        ' The new row takes the recipient fields from the server's response and puts each
        ' recipient var value into its RecipVar column, for example var ID 3 into RecipVar3; the
        ' row stays in the Added state.
        DataColumnAttribute.SetDataRow(row, response.Recipient)
        For Each value In recip.RecipVars
            row("RecipVar" & value.ID.ToString) = value.Value
        Next
        row.Table.Rows.Add(row)

        Return response
    End Function

    Public Function UpdateCustomRecipient(recipient As RecipientRecord) As Boolean
        Return IntraDesktopServiceProxy.Instance.Service.UpdateCustomRecipient(recipient)
    End Function

    Private Function EscapeDataString(value As String) As String
        ' Doubles single quotes for use inside quoted DataTable filter literals, so A'B becomes
        ' A''B; Nothing passes through unchanged.
        If value Is Nothing Then Return value

        Return value.Replace("'", "''")
    End Function

#Region "Manage Item/History var value lists"

    Public Function GetValueListDescription(valueListId As Integer) As ValueListDescription
        If _valueListDescriptions Is Nothing Then Return Nothing

        ' Scans the loaded descriptions in order and returns the first whose ID equals the id, or
        ' Nothing when none matches or none were loaded.
        Return (From va In _valueListDescriptions Where va.ID.Value = valueListId Select va).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Indicates whether a new value was added to the item var values list.
    ''' </summary>
    ''' <param name="itemVarNumber"></param>
    ''' <param name="displayText"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddItemVarValue(ByVal itemVarNumber As Integer, ByVal displayText As String, ByVal value As Object, bIsTemp As Boolean) As Boolean
        ' Checks run in this order: disabled var, no value list, non-string value type, then
        ' missing list description; each one returns False without touching the table.
        Dim varDesc As IntraVarDescription = GetItemVars()(itemVarNumber)

        If Not varDesc.Enabled Then Return False

        If Not varDesc.ValueListId.HasValue Then Return False

        Select Case varDesc.ValueType
            Case IntraVarValueType.String
                'Do Nothing
            Case Else
                ' A non-string var stops a debug build at the assertion, and every build returns
                ' False.
                Debug.Assert(False, "Should only use this for string types") 'Programmer Error.
                Return False
        End Select

        Dim valueListDesc = GetValueListDescription(varDesc.ValueListId.Value)

        Dim valueExists As Boolean = False

        Dim table As DataTable = _dsValueListValues.Tables(0)

        If valueListDesc Is Nothing Then Return False

        Dim filter As String = _
            String.Format("{0} = {1} AND {2} = '{3}'", "ValueListID", varDesc.ValueListId.Value, "DataValue", EscapeDataString(Convert.ToString(value)))

        Dim rows As DataRow() = table.Select(filter)
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            rows(0)("IsTemp") = bIsTemp
            valueExists = True
        End If

        If Not valueExists Then
            Dim row As DataRow = table.NewRow

            row("ValueListID") = varDesc.ValueListId.Value
            ' DataValue and DisplayText both receive the value's text; the typed columns are
            ' filled only for a value that is neither Nothing nor DBNull and is a Date or an
            ' integer type.
            row("DataValue") = Convert.ToString(value)
            row("DisplayText") = Convert.ToString(value)
            row("IsLabel") = Convert.ToInt32(False)
            If value IsNot Nothing AndAlso Not Convert.IsDBNull(value) Then
                If TypeOf value Is Date Then
                    row("DataValue_DATETIME") = Convert.ToString(value)
                ElseIf TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Short OrElse _
                    TypeOf value Is UShort OrElse TypeOf value Is UInteger OrElse TypeOf value Is ULong Then
                    ' Convert.ToInt32 throws OverflowException for integer values outside the
                    ' Int32 range, such as a Long above 2147483647.
                    row("DataValue_INT") = Convert.ToInt32(value)
                End If
            End If
            row("IsTemp") = bIsTemp
            row.Table.Rows.Add(row)
            Return True
        Else
            Return False
        End If
    End Function

#End Region


#Region "License Info"
    ''' <summary>
    ''' Gets the license info.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLicenseInfo() As LicenseInfo
        Return _licenseInfo
    End Function
#End Region

#Region "Get Flags"

    ''' <summary>
    ''' The access function a user needs to add, edit or delete alerts.
    ''' </summary>
    Public Const AddElementEvent As ZenneRixAccessFunctions = ZenneRixAccessFunctions.Flags

    ''' <summary>
    ''' Flag lookups for recipients and for assets share this one service call and differ only in
    ''' flag type and reference id.
    ''' </summary>
    Private Function GetFlags(flagType As Flags.FlagType, refId As String) As DataSet
        Return IntraDesktopServiceProxy.Instance.Service.GetFlags(flagType, refId)
    End Function

    Public Function GetRecipientFlags(empId As String) As DataSet
        Return GetFlags(flagType:=Flags.FlagType.Recipient, refId:=empId)
    End Function

    Public Function GetAssetFlags(assetId As String) As DataSet
        Return GetFlags(flagType:=Flags.FlagType.Asset, refId:=assetId)
    End Function

#End Region

#Region "Report Methods"
    Public Function GetReportNames() As DataSet
        Return IntraDesktopServiceProxy.Instance.Service.GetReportNames()
    End Function

    Public Function GetReportDetails(rid As Integer) As DataRow
        If _dsReports IsNot Nothing Then
            ' Report ids are numeric, so rid 5 gives the filter ID = 5; only the first match is
            ' returned, and Nothing is returned when reports were not loaded.
            Dim match = _dsReports.Tables(0).Select("ID = " + rid.ToString)

            If match IsNot Nothing AndAlso match.Length > 0 Then
                Return match(0)
            End If
        End If

        Return Nothing
    End Function

    Public Function GetReportType(rid As Integer) As ReportType
        Dim reportDetails = GetReportDetails(rid)
        ' Needs a report that exists locally. The ReportType text must match an enum member name
        ' for Parse to be used; otherwise the enum's zero value is returned.
        Dim repTypeString As String = Convert.ToString(reportDetails("ReportType"))

        If Not [Enum].IsDefined(GetType(ReportType), repTypeString) Then Return Nothing

        Return CType([Enum].Parse(GetType(ReportType), repTypeString), ReportType)
    End Function

    Public Function GetManifestReportNames() As List(Of DataRow)
        ' These lists are prepared by LoadAllData and are Nothing when no report names were
        ' loaded.
        Return _lsManifestReports
    End Function
    Public Function GetAssetDetailsReportNames() As List(Of DataRow)
        Return _lsAssetDetailsReports
    End Function
    Public Function GetSearchExportReportNames() As List(Of DataRow)
        Return _lsSearchExportReports
    End Function


    Private Sub UpdateFlag(flagOp As Flags.FlagOperation, flag As Flags.FlagRecord)
        ' The service returns the flag id; a positive id is written back into the record, so a
        ' newly added flag carries its server id.
        Dim flagId As Integer = IntraDesktopServiceProxy.Instance.Service.UpdateFlag(flagOp, flag)
        If flagId > 0 Then
            flag.Id = flagId
        End If
    End Sub

    Public Sub UpdateFlag(flag As Flags.FlagRecord)
        UpdateFlag(flagOp:=Flags.FlagOperation.Add, flag:=flag)
    End Sub

    Public Sub DeleteFlag(flagId As Integer)
        ' Removal sends a record whose only field set here is the id.
        UpdateFlag(flagOp:=Flags.FlagOperation.Remove, flag:=New Flags.FlagRecord With {.Id = flagId})
    End Sub

    Public Function GetReportParameters(ByVal reportId As Integer, ByVal standardParameters As IntraStandardReportParameters) As ReportParameterFieldDefinition()
        Return IntraDesktopServiceProxy.Instance.Service.GetReportParameters(reportId, standardParameters)
    End Function
    Public Function GenerateReport(ByVal reportId As Integer, ByVal standardParameters As IntraStandardReportParameters, reportParameterValues As ReportParameterInputValue(), ByVal exportFormatType As ReportExportFormatType, [readonly] As Boolean) As ReportFile
        ' Gathers the arguments into one GenerateReportParameters object for the GenerateReportV2
        ' call.
        Dim input As New GenerateReportParameters(reportId)
        input.StandardParameters = standardParameters
        input.ReportParameterValues = reportParameterValues
        input.ExportFormatType = exportFormatType
        input.Readonly = [readonly]
        Return IntraDesktopServiceProxy.Instance.Service.GenerateReportV2(input)
    End Function
#End Region

#Region "ProcessAsset"
    ''' <summary>Resolves a value entered for an external carrier into the asset id it was processed as.</summary>
    ''' <param name="assetId">value entered into the ItemData field.</param>
    ''' <returns>The processed asset id, or the value entered when it was not processed.</returns>
    ''' <remarks></remarks>
    Public Function ProcessCarrierRelationship(assetId As String) As String
        Dim tracking As New ProcessExternalCarrierInput(assetId)
        Dim trackingResult As ProcessExternalCarrierResult = IntraDesktopServiceProxy.Instance.Service.ProcessExternalCarrier(tracking)
        ' When the service did not process the entry, the original value comes back unchanged.
        If trackingResult.Processed Then
            assetId = trackingResult.ProcessedAssetId
        End If
        Return assetId
    End Function

    ''' <summary>Processes an item entered into the Receive or Sort screen.</summary>
    ''' <param name="input"></param>
    ''' <returns>An ProcessItemReturnData object defining the information about the item.</returns>
    ''' <remarks></remarks>
    Public Function ProcessNewAsset(ByVal input As ProcessAssetInput) As ProcessAssetReturnData
        Return IntraDesktopServiceProxy.Instance.Service.ProcessNewAsset(input)
    End Function


    ''' <summary>
    ''' Saves the individual user configuration settings back to the server.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveClientConfig()
        'We don't need to do anything if the client configurations haven't been made available yet.
        If _clientConfigSettings Is Nothing Then Exit Sub

        ' Users without console access never send config changes, even if they edited settings
        ' locally.
        If Not ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.ConsoleAccess) Then
            Exit Sub
        End If


        ' Save is called before GetChanges, so whatever it writes to the config table is part of
        ' the change set; only changed rows are sent, and nothing is sent when GetChanges returns
        ' Nothing or an empty table.
        _clientConfigSettings.Save()
        Dim dsChangedConfig As DataSet = _dsClientConfig.GetChanges
        If dsChangedConfig IsNot Nothing AndAlso dsChangedConfig.Tables(0).Rows.Count > 0 Then
            IntraDesktopServiceProxy.Instance.Service.UpdateClientConfig(dsChangedConfig)
        End If
    End Sub

    Public Function GetManagementConsoleClickOnceUri() As String
        Return IntraDesktopServiceProxy.Instance.Service.GetManagementConsoleClickOnceUrl
    End Function
#End Region

#Region "Advanced Relationships"
    Public Sub ClearAdvancedRelationships()
        ' Setting the field to Nothing makes GetAdvancedRelationships fetch and filter the
        ' relationships again on its next call.
        If _dsAdvRels IsNot Nothing Then
            _dsAdvRels.Clear()
            _dsAdvRels = Nothing
        End If
    End Sub
    Private Sub FilterAdvancedRelationships(dsAdvRels As DataSet)
        If dsAdvRels Is Nothing Then Exit Sub

        ' Reads the enabled relation ids through GetClientSettings, which builds the settings
        ' object if needed and therefore needs the client config table.
        Dim activeRelations = GetClientSettings().Main.AdvRelEnabledList

        ' An empty or missing enabled list means no filtering, so every relationship row is kept.
        If activeRelations Is Nothing OrElse activeRelations.Length <= 0 Then Exit Sub

        Dim table = dsAdvRels.Tables("AdvRelsDesktop")

        'Remove any rows existing in the table that don't exists in the settings.
        For i As Integer = table.Rows.Count - 1 To 0 Step -1
            ' Rows are walked from last to first so a deletion does not shift rows still to be
            ' visited; with relations 1, 2 and 3 and an enabled list of {1, 3}, only the row for 2
            ' is deleted.
            Dim relID = Convert.ToInt32(table.Rows(i)("RelationID"))
            If Not activeRelations.Contains(relID) Then
                table.Rows(i).Delete()
            End If
        Next

        ' AcceptChanges removes the deleted rows from the table for good, so they are neither
        ' visible nor reported as pending changes.
        table.AcceptChanges()


    End Sub
    Public Function GetAdvancedRelationships() As DataSet
        If _dsAdvRels Is Nothing Then
            ' Fetched and filtered again after ClearAdvancedRelationships or ClearAllData has
            ' dropped the cached set.
            _dsAdvRels = IntraDesktopServiceProxy.Instance.Service.GetAdvancedRelationships()
            FilterAdvancedRelationships(_dsAdvRels)
        End If
        Return _dsAdvRels
    End Function

    Public Function ProcessServerSideAdvRelAction(actionId As Integer, hshVarValues As Dictionary(Of String, String)) As DataSet
        Return IntraDesktopServiceProxy.Instance.Service.ProcessServerSideAdvRelAction(actionId, hshVarValues)
    End Function

    ''' <summary>
    ''' The same server-side action, always sent over the web API whichever transport the proxy prefers.
    ''' </summary>
    Public Function ProcessServerSideAdvRelActionViaWebApi(actionId As Integer, hshVarValues As Dictionary(Of String, String)) As DataSet
        Return IntraDesktopServiceProxy.Instance.Services(IntraServiceClientType.Web).Invoke().ProcessServerSideAdvRelAction(actionId, hshVarValues)
    End Function

#End Region

#Region "Manage Search Criteria"
    ''' <summary>
    ''' Per-search-type lists derived from _savedSearches and built on demand; the dictionary is
    ''' discarded whenever the full list is reloaded, so it never refers to records from an older
    ''' load.
    ''' </summary>
    Private _hshSavedSearchCache As Dictionary(Of Search.SearchType, List(Of SearchCriteriaRecord))
    Public Function GetSavedSearches() As BindingList(Of SearchCriteriaRecord)
        ' The full list is fetched once; later calls return the same BindingList, which
        ' UpdateSavedSearch and DeleteSavedSearches keep current.
        If _savedSearches Is Nothing Then
            _savedSearches = New BindingList(Of SearchCriteriaRecord)

            Dim savedSearches As SearchCriteriaRecord() = IntraDesktopServiceProxy.Instance.Service.GetSavedSearches

            For Each criteriaRec In savedSearches
                _savedSearches.Add(criteriaRec)
            Next

            If _hshSavedSearchCache IsNot Nothing Then
                _hshSavedSearchCache.Clear()
                _hshSavedSearchCache = Nothing
            End If
        End If

        Return _savedSearches
    End Function

    Public Function GetSavedSearches(searchType As Search.SearchType) As List(Of SearchCriteriaRecord)

        Dim savedSearches = GetSavedSearches()

        ' The dictionary is created on first use, and each type's list is built once by scanning
        ' the full list; every list shares its record objects with _savedSearches.
        If _hshSavedSearchCache Is Nothing Then
            _hshSavedSearchCache = New Dictionary(Of Search.SearchType, List(Of SearchCriteriaRecord))
        End If

        If Not _hshSavedSearchCache.ContainsKey(searchType) Then
            Dim matches = New List(Of SearchCriteriaRecord)
            ' The list is added to the cache before it is filled, and an empty list is still
            ' cached, so a type with no searches is not scanned again.
            _hshSavedSearchCache.Add(searchType, matches)

            For Each criteriaRec In savedSearches
                If criteriaRec.Criteria.Type = searchType Then
                    matches.Add(criteriaRec)
                End If
            Next

        End If


        Return _hshSavedSearchCache(searchType)

    End Function

    Public Sub UpdateSavedSearch(name As String, criteria As Search.SearchCriteria)
        ' Both arguments are required; an empty name or missing criteria throws ArgumentException.
        If String.IsNullOrEmpty(name) Then
            Throw New ArgumentException("name")
        End If
        If criteria Is Nothing Then
            Throw New ArgumentException("criteria")
        End If

        'Check to see if search with name already exists.
        'If it does, update the criteria.
        Dim cacheList As List(Of SearchCriteriaRecord) = GetSavedSearches(criteria.Type)
        For Each c In cacheList
            ' Names match regardless of case under the current culture, so saving Daily over DAILY
            ' updates that record and keeps the new casing; only searches of the same type are
            ' checked.
            If String.Equals(c.Name, name, StringComparison.CurrentCultureIgnoreCase) Then
                c.Name = name
                c.Criteria = criteria
                ' The record is edited in place, so the change shows in both caches before it is
                ' sent to the service.
                IntraDesktopServiceProxy.Instance.Service.UpdateSavedSearch(c)
                Return
            End If
        Next

        'Doesn't exist. Add a new record. The ID will be handled by the web service.
        Dim newCriteriaRec As New SearchCriteriaRecord()
        newCriteriaRec.Id = 0
        newCriteriaRec.Name = name
        newCriteriaRec.Criteria = criteria
        ' Id starts at 0 for a new record and is replaced by the id the service returns.
        newCriteriaRec.Id = IntraDesktopServiceProxy.Instance.Service.UpdateSavedSearch(newCriteriaRec)

        'Update the cache
        _savedSearches.Add(newCriteriaRec)
        ' The new record must go into both the full list and this type's cached list because they
        ' are separate lists; the GetSavedSearches(criteria.Type) call above made sure both exist.
        cacheList.Add(newCriteriaRec)
    End Sub


    Public Sub DeleteSavedSearch(rec As SearchCriteriaRecord)
        DeleteSavedSearches(New SearchCriteriaRecord() {rec})
    End Sub

    Public Sub DeleteSavedSearches(recs As SearchCriteriaRecord())
        ' Nothing or an empty array is ignored without a service call.
        If recs Is Nothing OrElse recs.Length <= 0 Then Exit Sub

        Dim searchIds(recs.Length - 1) As Integer
        For i As Integer = 0 To searchIds.Length - 1
            searchIds(i) = recs(i).Id
        Next

        ' All ids go to the service in one call before the caches are touched, so if the call
        ' throws, the local lists are left as they were.
        IntraDesktopServiceProxy.Instance.Service.DeleteSavedSearch(searchIds)

        'Remove the searches from the internal cache
        For Each searchId In searchIds
            ' Relies on GetSavedSearches having loaded _savedSearches. Each id removes at most one
            ' record from the full list, walking backward so RemoveAt does not skip rows, and the
            ' same id is then removed from that record's type list if that list was built.
            For i As Integer = _savedSearches.Count - 1 To 0 Step -1
                Dim cachedRec = _savedSearches(i)
                If cachedRec.Id = searchId Then
                    _savedSearches.RemoveAt(i)

                    If _hshSavedSearchCache IsNot Nothing Then
                        If _hshSavedSearchCache.ContainsKey(cachedRec.Criteria.Type) Then
                            Dim searchList = _hshSavedSearchCache(cachedRec.Criteria.Type)
                            For j As Integer = searchList.Count - 1 To 0 Step -1
                                If searchList(j).Id = searchId Then
                                    searchList.RemoveAt(j)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Exit For
                End If
            Next
        Next
    End Sub
#End Region

#Region "Delete Asset(s)"

    Public Function DeleteAssets(assetIds As String()) As Integer
        Return IntraDesktopServiceProxy.Instance.Service.DeleteAssets(assetIds)
    End Function
#End Region

#Region "ManageSearches"
    Public Function PerformSearch(searchCriteria As SearchCriteria, searchId As String) As DataSet
        ' The caller's search id is passed along, and it is the same kind of id that CancelSearch
        ' takes.
        Return IntraDesktopServiceProxy.Instance.Service.PerformSearch(searchCriteria, searchId)
    End Function

    Public Function FindAssets(searchCriteria As SearchCriteria) As DataSet
        Return IntraDesktopServiceProxy.Instance.Service.FindAssets(searchCriteria)
    End Function

    Public Sub CancelSearch(searchId As String)
        IntraDesktopServiceProxy.Instance.Service.CancelSearch(searchId)
    End Sub
#End Region

#Region "Get Child Items"
    Public Function GetAssetChildItems(assetId As String) As DataSet
        Return IntraDesktopServiceProxy.Instance.Service.GetAssetChildItems(assetId)
    End Function

#End Region

#Region "Asset Details"
    ''' <summary>
    ''' Returns an AssetRecord specified by the passed-in assetId
    ''' </summary>
    ''' <param name="assetId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetExistingAsset(assetId As String, Optional maxNumHistoryRecords As Integer = -1) As AssetRecord
        Return IntraDesktopServiceProxy.Instance.Service.GetExistingAsset(assetId, maxNumHistoryRecords)
    End Function

    Public Function GetAssetsByHistoryId(ahIds As Integer()) As AssetRecord()
        Return IntraDesktopServiceProxy.Instance.Service.GetAssetsByHistoryId(ahIds)
    End Function

    Public Function GetImageData(imagesToReturn As IntraImageDataCollection) As IntraImageDataCollection
        Return IntraDesktopServiceProxy.Instance.Service.GetImageData(imagesToReturn)
    End Function

    Public Function GetSignature(sigId As String) As Image
        ' Requests one signature image by id and converts its bytes; Nothing is returned when the
        ' service gives no signature entry or the data is empty.
        Dim images As New IntraImageDataCollection
        images.Add(New IntraImageData With {.IntraImageType = IntraImageType.Signature, .ID = sigId})

        Dim imgResult = GetImageData(images)
        If imgResult IsNot Nothing AndAlso imgResult.Contains(IntraImageType.Signature) Then
            Return BytesToImage(imgResult(IntraImageType.Signature).ImageData)
        End If
        Return Nothing
    End Function

    Public Function GetPhoto(imageId As String) As Image
        Dim images As New IntraImageDataCollection
        ' Works like GetSignature, but for a photo.
        images.Add(New IntraImageData With {.IntraImageType = IntraImageType.Photo, .ID = imageId})

        Dim imgResult = GetImageData(images)
        If imgResult IsNot Nothing AndAlso imgResult.Contains(IntraImageType.Photo) Then
            Return BytesToImage(imgResult(IntraImageType.Photo).ImageData)
        End If
        Return Nothing
    End Function

    Public Function UpdateAsset(asset As AssetRecord) As Integer
        Return IntraDesktopServiceProxy.Instance.Service.UpdateAsset(asset)
    End Function

    ''' <summary>
    ''' This overload takes an UpdateAssetData and goes to UpdateAsset2, while the other sends a
    ''' full AssetRecord.
    ''' </summary>
    Public Function UpdateAsset(assetData As UpdateAssetData) As Integer
        Return IntraDesktopServiceProxy.Instance.Service.UpdateAsset2(assetData)
    End Function

    Public Function UpdatePurchaseOrder(lineItems As PurchaseOrders.LineItemReceivedRecord()) As Boolean
        Return IntraDesktopServiceProxy.Instance.Service.UpdatePurchaseOrder(lineItems)
    End Function

#End Region

#Region "After Manifest Submit"

    Public Function PostProcessManifest(input As AfterManifestSubmitInputData) As AfterManifestSubmitReturnData
        ' The added values are gathered before the submit, because the AcceptChanges calls below
        ' clear the Added state they are read from.
        If ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.ProhibitItemDefinitionChanges) Then
            'User doesn't have item var add rights.
            'Return removed item vars
            input.UpdatedItemVars = GetAutoAddedItemVarValues()
        End If
        ' History var values are attached in the same way for users barred from history definition
        ' changes.
        If ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.ProhibitHistoryDefinitionChanges) Then
            input.UpdatedHistoryVars = GetAutoAddedHistoryVarValues()
        End If
        Dim returnData = IntraDesktopServiceProxy.Instance.Service.AfterSubmitManifest(input)

        ' After the submit, every pending local addition is accepted, so the GetAutoAdded methods
        ' return nothing for them on the next manifest; this happens for all users, not only those
        ' the checks above apply to.
        _dsValueListValues.AcceptChanges()
        _dsHistoryVarValues.AcceptChanges()

        Return returnData
    End Function

    Public Function GetAutoAddedItemVarValues() As DataSet
        ' Clone copies only the schema, giving an empty set shaped like the values table;
        ' GetChanges(Added) returns Nothing when no rows were added, which leaves the result
        ' empty.
        Dim varValues As DataSet = _dsValueListValues.Clone()
        Dim dsChanges = _dsValueListValues.GetChanges(DataRowState.Added)
        If dsChanges IsNot Nothing Then
            For Each row As DataRow In dsChanges.Tables(0).Rows
                ' Temporary additions are skipped, and ItemArray copies each kept row's values
                ' into a new row of the result.
                If Not DirectCast(row("IsTemp"), Boolean) Then
                    varValues.Tables(0).Rows.Add(row.ItemArray)
                End If
            Next
        End If

        Return varValues
    End Function
    Public Function GetAutoAddedHistoryVarValues() As DataSet
        ' Makes the same selection as GetAutoAddedItemVarValues, applied to the history var
        ' values.
        Dim varValues As DataSet = _dsHistoryVarValues.Clone()
        Dim dsChanges = _dsHistoryVarValues.GetChanges(DataRowState.Added)
        If dsChanges IsNot Nothing Then
            For Each row As DataRow In dsChanges.Tables(0).Rows
                If Not DirectCast(row("IsTemp"), Boolean) Then
                    varValues.Tables(0).Rows.Add(row.ItemArray)
                End If
            Next
        End If

        Return varValues
    End Function
#End Region

#Region "Item Files"
    Public Sub UploadAssetAttachments(assetFileUploads As AssetAttachmentUpload())
        IntraDesktopServiceProxy.Instance.Service.UploadAssetFiles(assetFileUploads)
    End Sub
#End Region

#Region "Labels"
    Public Function GetLabel(labelId As Integer) As Labels.LabelRecord
        Return IntraDesktopServiceProxy.Instance.Service.GetLabel(labelId)
    End Function

    Public Function UpdateLabel(label As Labels.LabelRecord) As Integer
        Dim result = IntraDesktopServiceProxy.Instance.Service.UpdateLabel(label)
        ' A positive result is the saved label's id; the local label names table is then updated,
        ' or given a new row, so GetLabelName sees the name at once.
        If result > 0 Then
            Dim filter As String = String.Format("{0} = {1}", "Label_ID", result)
            Dim rows As DataRow() = _dsLabelNames.Tables(0).Select(filter)
            Dim labelRow As DataRow = Nothing
            If rows Is Nothing OrElse rows.Length <= 0 Then
                labelRow = _dsLabelNames.Tables(0).NewRow()
                labelRow("Label_ID") = result
                labelRow.Table.Rows.Add(labelRow)
            Else
                labelRow = rows(0)
            End If

            labelRow("Label_Name") = label.Name
            labelRow("Label_Description") = label.Description
            ' AcceptChanges marks the local row as unchanged, since the server already holds these
            ' values.
            labelRow.AcceptChanges()
        End If
        Return result
    End Function

#End Region

#Region "BulkUpdate"

    Public Sub BulkUpdateStatuses(assetIds As String(), status As String)
        IntraDesktopServiceProxy.Instance.Service.BulkUpdateStatuses(assetIds, status)
    End Sub

#End Region

#Region "Screen Layouts"

    Public Function DoesScreenLayoutExist(layoutId As Integer) As Boolean
        If _dsScreenLayouts Is Nothing Then Return False
        Dim filter As String = String.Format("{0} = {1}", "Layout_ID", layoutId)

        ' CurrentRows leaves out rows deleted locally but not yet sent, so a deleted layout counts
        ' as missing.
        Dim rows = _dsScreenLayouts.Tables(0).Select(filter, Nothing, DataViewRowState.CurrentRows)
        If rows Is Nothing OrElse rows.Length <= 0 Then Return False

        Return True
    End Function

    Public Function GetScreenLayoutDataRow(layoutId As Integer) As DataRow
        If _dsScreenLayouts Is Nothing Then Return Nothing
        Dim filter As String = String.Format("{0} = {1}", "Layout_ID", layoutId)

        Dim rows = _dsScreenLayouts.Tables(0).Select(filter, Nothing, DataViewRowState.CurrentRows)
        If rows Is Nothing OrElse rows.Length <= 0 Then Return Nothing
        Return rows(0)
    End Function

    Public Function GetScreenLayout(layoutId As Integer) As ElvetixLayoutManager.ElvetixLayout
        'Read the datarow containing the record from the datatable.
        Dim row As DataRow = GetScreenLayoutDataRow(layoutId)
        Dim layout As ElvetixLayoutManager.ElvetixLayout = Nothing

        If row IsNot Nothing Then
            Dim reader As New ElvetixLayoutManager.ElvetixLayoutXmlReader()
            Dim slr As New Elvetix.Contracts.Data.ScreenLayouts.ScreenLayoutRecord(row)
            ' Layout data is stored as UTF-8 bytes, the same encoding AddScreenLayout writes, so
            ' it is decoded back to XML text here.
            Dim layoutXml As String = System.Text.Encoding.UTF8.GetString(slr.LayoutData)
            Dim layouts = reader.ReadLayouts(layoutXml)
            ' Only the first layout in the XML is used, and its name and description come from the
            ' row rather than from the XML.
            If layouts Is Nothing OrElse layouts.Length <= 0 Then Return Nothing
            'Pull the individual structures out 
            layout = layouts(0)
            layout.Name = slr.Name
            layout.Description = slr.Description
        End If

        Return layout
    End Function

    Public Function GetScreenLayouts() As DataSet
        Return _dsScreenLayouts
    End Function

    Public Function GetScreenLayoutNames(screen As ElvetixLayoutManager.LayoutType) As Dictionary(Of Integer, String)
        ' Comparing the enum with Nothing tests for its zero value; that case returns Nothing, as
        ' does a missing layouts set.
        If _dsScreenLayouts Is Nothing OrElse screen = Nothing Then Return Nothing

        Dim filter As String = String.Format("{0} = {1}", "Layout_Screen", Convert.ToInt32(screen))

        Dim rows = _dsScreenLayouts.Tables(0).Select(filter)

        If rows Is Nothing OrElse rows.Length <= 0 Then Return Nothing

        Dim hash = New Dictionary(Of Integer, String)
        For Each row In rows
            Dim layoutId = Convert.ToInt32(row("Layout_ID"))
            Dim layoutName = Convert.ToString(row("Layout_Name"))
            ' Dictionary.Add throws ArgumentException if two matching rows share a Layout_ID.
            hash.Add(layoutId, layoutName)
        Next

        Return hash
    End Function

    Public Function GetScreenLayoutName(layoutId As Integer?) As String
        ' Returns Nothing when layouts are not loaded, when the id is Nothing, or when no row has
        ' that id.
        If _dsScreenLayouts Is Nothing OrElse Not layoutId.HasValue Then Return Nothing
        Dim filter As String = String.Format("{0} = {1}", "Layout_ID", layoutId.Value)

        Dim rows = _dsScreenLayouts.Tables(0).Select(filter)
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            Return Convert.ToString(rows(0)("Layout_Name"))
        End If

        Return Nothing
    End Function

    Public Function AddScreenLayout(layoutId As Integer?, layout As ElvetixLayoutManager.ElvetixLayout, screenType As ElvetixLayoutManager.LayoutType) As Integer
        ' Returns -1 without saving when no layouts were loaded.
        If _dsScreenLayouts Is Nothing Then Return -1

        ' The image is held aside and cleared from the layout while the layout is serialized, then
        ' put back before the server call, so the XML carries only the layout structure and the
        ' image goes into its own column.
        Dim img As Image = layout.LayoutImage

        'Temporarily remove the image from the layout so that it doesn't get serialized with the rest of the data.
        layout.LayoutImage = Nothing

        Dim sw As New TalriTia.Core.IO.StringWriterWithEncoding(System.Text.Encoding.UTF8)

        Dim bytes As Byte() = Nothing

        Dim writer As New ElvetixLayoutManager.ElvetixLayoutXmlWriter(sw)
        ' The layout is serialized to XML text and then to UTF-8 bytes; the string is read only
        ' after the writer has been flushed and closed.
        writer.WriteLayout(layout, screenType, Nothing)

        sw.Flush()
        writer.Close()

        bytes = System.Text.Encoding.UTF8.GetBytes(sw.ToString)

        sw.Dispose()

        Dim row As DataRow = Nothing
        ' An existing row for the id is reused and overwritten; when there is no id or no such
        ' row, a new row is created.
        If layoutId.HasValue Then
            row = GetScreenLayoutDataRow(layoutId.Value)
        End If

        If row Is Nothing Then
            row = _dsScreenLayouts.Tables(0).NewRow()
        End If

        'We'll handle each of the fields in the datatable separately.
        If img IsNot Nothing Then
            'Ensure that the stream that's passed into the image can be converted into a byte array
            Using ms = New MemoryStream()

                'Write the image as a png file
                img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                ' When an image is present it is stored as PNG bytes; when it is absent, an
                ' existing row keeps its previous image.
                ms.Flush()
                'Convert the bytes to data that can be saved in the database.
                row("Layout_Image") = ms.ToArray()
            End Using
        End If

        row("Layout_Data") = bytes

        'Need to make sure that the layout screen indicator is set.
        row("Layout_Screen") = Convert.ToInt32(screenType)

        'Ensure that the name and description fields are also set appropriately.
        row("Layout_Name") = layout.Name
        row("Layout_Description") = layout.Description

        ' A new row stays detached from the table until this add, which puts it in the Added
        ' state.
        If row.RowState = DataRowState.Detached Then
            row.Table.Rows.Add(row)
        End If

        'Regardless of whether we're updating the existing row, or adding a new row, 
        ' once we apply the changes to the server, we can just accept the changes on the client.

        'For new rows, the server should pass back the new layout id to the client so that it can be accessed later.

        layout.LayoutImage = img

        Dim slRec = New Elvetix.Contracts.Data.ScreenLayouts.ScreenLayoutRecord(row)

        ' The id passed is Nothing for a new layout; the id the server returns is stored in the
        ' row and the row is accepted, so UpdateScreenLayouts does not send it again.
        layoutId = IntraDesktopServiceProxy.Instance.Service.AddUpdateScreenLayout(layoutId, slRec)

        row("Layout_ID") = layoutId
        row.AcceptChanges()

        Return layoutId.Value
    End Function

    Public Sub UpdateScreenLayouts(Optional layoutIdMap As Dictionary(Of Integer, Integer) = Nothing)
        ' There is nothing to send when layouts were never loaded.
        If _dsScreenLayouts Is Nothing Then Exit Sub
        If layoutIdMap Is Nothing Then
            layoutIdMap = New Dictionary(Of Integer, Integer)
        End If

        For Each row As DataRow In _dsScreenLayouts.Tables(0).Rows
            ' Only Added and Modified rows are saved one at a time here; Deleted rows are skipped
            ' because their current values cannot be read, and they are sent together below.
            Select Case row.RowState
                Case DataRowState.Added, DataRowState.Modified
                    'Save the new values to the server.
                    'Convert the data into a ScreenLayout Record
                    Dim origLayoutId = Convert.ToInt32(row("Layout_ID"))

                    ' Added rows are sent with a Nothing id so the server creates them, while
                    ' modified rows send their own id.
                    Dim rec As Elvetix.Contracts.Data.ScreenLayouts.ScreenLayoutRecord = New Elvetix.Contracts.Data.ScreenLayouts.ScreenLayoutRecord(row)

                    Dim layoutId As Integer
                    If row.RowState = DataRowState.Added Then
                        'Going to send a null layout id to indicate that a new layout needs to be added.
                        layoutId = IntraDesktopServiceProxy.Instance.Service.AddUpdateScreenLayout(Nothing, rec)
                        'Any references to the current layout id will need to be replaced by the new layout id.
                        If layoutIdMap IsNot Nothing Then
                            ' The map records old id to new id for added rows so callers can
                            ' repoint references: a row numbered 5 locally that the server stores
                            ' as 42 gives the entry 5 → 42, overwriting any earlier entry for 5.
                            If layoutIdMap.ContainsKey(origLayoutId) Then
                                layoutIdMap(origLayoutId) = layoutId
                            Else
                                layoutIdMap.Add(origLayoutId, layoutId)
                            End If
                        End If
                    ElseIf row.RowState = DataRowState.Modified Then
                        layoutId = IntraDesktopServiceProxy.Instance.Service.AddUpdateScreenLayout(New Integer?(origLayoutId), rec)
                    End If
                    ' The row takes the server id and is accepted, so it is not sent again.
                    row("Layout_ID") = layoutId
                    row.AcceptChanges()
            End Select
        Next

        ' Deletions go to the server as one change set that holds only the deleted rows.
        If _dsScreenLayouts.HasChanges(DataRowState.Deleted) Then
            Dim dsChanges = _dsScreenLayouts.GetChanges(DataRowState.Deleted)
            'Update the server to make the rows deleted.
            IntraDesktopServiceProxy.Instance.Service.UpdateScreenLayouts(dsChanges)
        End If

        'Need to reread the changes so that we can get the latest layout data
        Dim ds = IntraDesktopServiceProxy.Instance.Service.GetScreenLayouts()
        ' The local set is then replaced by a fresh copy from the server; the old set is cleared
        ' first, so any view over its table is emptied instead of keeping stale rows.
        _dsScreenLayouts.Clear()
        _dsScreenLayouts = ds

    End Sub

#End Region


#Region "properties"

    ''' <summary>
    ''' Returns a value indicating whether or not the specified data represents a PDF document.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    Public Function IsPdfData(data As Byte()) As Boolean
        ' Data shorter than four bytes cannot hold the signature, so it returns False.
        If data Is Nothing OrElse data.Length < 4 Then Return False
        'PDF files start with 0x25  0x50  0x44  0x46
        If data(0) = &H25 AndAlso data(1) = &H50 AndAlso data(2) = &H44 AndAlso data(3) = &H46 Then
            'We've confirmed that this doc is a PDF.
            Return True
        End If
        Return False
    End Function

    Public Function BytesToImage(imgData As Byte()) As Image
        ' Nothing or empty data gives Nothing instead of an exception from Image.FromStream.
        If imgData Is Nothing OrElse imgData.Length <= 0 Then Return Nothing

        ' The stream must stay open for the lifetime of the image, so it is not disposed here.
        Return Image.FromStream(New MemoryStream(imgData))
    End Function

    ''' <summary>
    ''' Returns the highest integer value contained within the specified column in the Datatable
    ''' </summary>
    ''' <param name="dt">Defines the datatable that will be used to extract values.</param>
    ''' <param name="columnName">Defines the column that will be used to scan the rows in the table.</param>
    ''' <returns>The highest integer value found in the specified column.  If the column consists
    ''' of unassigned values, then zero will be returned.</returns>
    ''' <remarks>This method is useful when it's necessary to find a value that can be safely 
    ''' used as a key value in a column within the datatable.  It won't be effective if the column
    ''' doesn't contain integer data.</remarks>
    Public Function GetMaxValue(dt As DataTable, columnName As String) As Double
        ' Scans every row, reading deleted rows through their Original values because the current
        ' version of a deleted row cannot be read. The running maximum starts at 0, so values 3, 9
        ' and 4 give 9, while an empty table or only negative values give 0.
        If dt Is Nothing Then Throw New ArgumentNullException("dt")
        If String.IsNullOrEmpty(columnName) Then Throw New ArgumentNullException("columnName")

        Dim rowValue As Integer = 0

        Dim maxValue As Integer = 0

        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted Then
                rowValue = Convert.ToInt32(row(columnName, DataRowVersion.Original))
            Else
                rowValue = Convert.ToInt32(row(columnName))
            End If

            If rowValue > maxValue Then maxValue = rowValue
        Next

        Return maxValue
    End Function
#End Region

#Region "Temp Path"

    Public Function GetTempPath() As String
        ' Builds a fixed two-level folder under the user's temp folder; CreateDirectory creates
        ' any missing levels, and an existing folder is left as is.
        Dim tempPath = Path.GetTempPath
        tempPath = Path.Combine(tempPath, "GarteTec")
        tempPath = Path.Combine(tempPath, "Desktop Client")


        If Not System.IO.Directory.Exists(tempPath) Then
            System.IO.Directory.CreateDirectory(tempPath)
        End If

        Return tempPath
    End Function

    Public Function GetReportTempPath() As String
        ' Report files go in a reps subfolder of that path, and calling GetTempPath first also
        ' makes sure its parent exists.
        Dim folder = Path.Combine(GetTempPath(), "reps")
        If Not System.IO.Directory.Exists(folder) Then
            System.IO.Directory.CreateDirectory(folder)
        End If

        Return folder
    End Function

#End Region

#Region "Custom Carriers"
    Public Function AddCustomCarrier(carrierCode As String, carrierName As String) As Boolean

        ' Without the right to add external carriers, nothing is sent and False is returned.
        If Not ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.AddExternalCarriers) Then
            Return False
        End If


        If IntraDesktopServiceProxy.Instance.Service.AddCustomCarrier(carrierCode, carrierName) Then
            'Need to add the carrier to the local copy of carrier list
            Dim row As DataRow = GetCarrierList().NewRow()
            row("CarrierName") = carrierName
            row("CarrierCode") = carrierCode
            row("ProfileID") = ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID
            row.Table.Rows.Add(row)
            Return True
        End If

        Return False
    End Function

    Public Function DoesCarrierExists(carrierName As String) As Boolean
        ' Matches the name through a quoted filter, escaping single quotes as GetCarrierCode does.
        Dim filter As String = String.Format("{0} = '{1}'", "CarrierName", EscapeDataString(carrierName))
        Dim rows As DataRow() = GetCarrierList().Select(filter)
        Return rows IsNot Nothing AndAlso rows.Length > 0
    End Function

#End Region

    Public Function GetIntraListValues(listType As IntraValueListType, paramValue As Object) As IntraValueListItem()
        Return IntraDesktopServiceProxy.Instance.Service.GetIntraListValues(listType, paramValue)
    End Function

    Public ReadOnly Property ProfileId() As Integer
        Get
            Dim user = ZenneRixUserPrincipal.Current
            ' Returns 0 when there is no current user instead of throwing.
            If user Is Nothing Then Return 0
            Return user.ZenneRixUserIdentity.ProfileID
        End Get
    End Property
End Module
