' Hosts the recipient/location picker: a tabbed grid (all, people, places and an optional custom
' view) whose active row feeds the shared AssetManifest destination, plus a right-click menu for
' alerts, labels, locking, refresh and asset searches. Switching tabs captures the grid layout,
' then AssignData rebinds the grid, which fires InitializeLayout to rebuild columns and reapply
' the captured layout. When lazy loading is on, the grid starts empty and rows come from the
' server only after the user types filters and presses Enter; a painted background image tells the
' user to do so. Advanced-relationship actions can set, filter or focus grid filter cells from
' outside, and a locked destination swaps the tabs for a read-only recipient panel.
Imports System.ComponentModel
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts
Imports Elvetix.Contracts.Security
Imports Elvetix.Core.AdvancedRelationships
Imports Elvetix.Core.Vars
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Contracts.Services
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports TalriTia.Windows
Imports TalriTia.Windows.Forms
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports Elvetix.Core.HighlightRules
Imports Elvetix.Core.Win.UI.HighlightRules
Imports Intra.Resources.Core
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports System.IO

Partial Public Class RecipLocSelectionControl
  ''' <summary>
  ''' Raised from the context menu's add-alert item; the host decides what adding an alert means for
  ''' the selected recipient.
  ''' </summary>
  Public Event AddAlert As EventHandler
  ''' <summary>
  ''' Raised from the context menu's print-label item; the control itself prints nothing.
  ''' </summary>
  Public Event PrintRecipientLabel As EventHandler
  ''' <summary>
  ''' Raised when Tab is pressed in the grid or focus leaves with Tab held, after edit mode has been
  ''' closed.
  ''' </summary>
  Public Event FocusNextControl As EventHandler

  ''' <summary>
  ''' Root popup menu shown on right-click in the grid; its children are the tools created in
  ''' SetupContextMenu, referenced by key.
  ''' </summary>
  Private recipGridContextMenu As PopupMenuTool

  Private _addAlertTool As ButtonTool
  Private _printRecipientLabelTool As ButtonTool
  Private _lockTableTool As ButtonTool
  Private _searchRecipientTool As PopupMenuTool
  Private _searchRecipientOnDestOrOwnerTool As ButtonTool
  Private _searchRecipientOnDestTool As ButtonTool
  Private _searchRecipientOnOwnerTool As ButtonTool
  Private _searchRecipientOnCurrentTool As ButtonTool
  Private _refreshRecipientsTool As ButtonTool
  Private _addRecipientTool As ButtonTool
  ''' <summary>
  ''' Stays True until the first AssignData finishes; it suppresses manifest updates from row
  ''' activation and limits column auto-sizing to that first bind.
  ''' </summary>
  Private _bIsFirstDataLoad As Boolean = True
  ''' <summary>
  ''' Maps the Dynamic column's numeric value to a picture: 0 shows the place icon, 1 the person
  ''' icon.
  ''' </summary>
  Private recipLocTypeValueList As ValueList

  ''' <summary>
  ''' Parsed from client settings the first time the layout initializes; stays Nothing when the
  ''' setting is empty or fails to parse, in which case rows get no highlighting.
  ''' </summary>
  Private _highlightRules As HighlightRulesCollection = Nothing


  ''' <summary>
  ''' Whether the lazy-load instruction image should currently be shown; compared before and after a
  ''' refresh so the background is redrawn only when it changes.
  ''' </summary>
  Private _bShowLazyLoadRecipMessage As Boolean = False
  ''' <summary>
  ''' Layout snapshot taken just before a tab switch and reapplied when the standard-view layout is
  ''' rebuilt; Nothing means the defaults below are kept.
  ''' </summary>
  Private _gridLayoutProperties As Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixGridProperties

  ''' <summary>
  ''' These tab keys double as resource keys for the tab captions and as the values accepted by
  ''' SelectedRecipView.
  ''' </summary>
  Public Const TAB_ALL As String = "all"
  Public Const TAB_PEOPLE As String = "people"
  Public Const TAB_PLACES As String = "places"
  Public Const TAB_CUSTOM As String = "custom"

  ''' <summary>
  ''' This user control is only visible when the recipient is locked.  This contains the destination information like name and address.
  ''' </summary>
  ''' <remarks></remarks>
  Private ctlLockedRecipient As LockedRecipientControl
  ''' <summary>
  ''' Cached instruction bitmap drawn at the grid's size; UpdateLazyLoadMessage disposes the
  ''' previous one whenever it is replaced.
  ''' </summary>
  Private _lazyLoadInstructionsImage As Image = Nothing

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    ZenneRixUiHelper.ApplyControlTheme(RecipLocGrid)
    ' Shared layout is applied here and again in every InitializeLayout, because that handler
    ' resets the layout before configuring columns.
    ZenneRixUiHelper.SetupGridSharedDisplayLayout(Me.RecipLocGrid)
    Me.AllTabPage.Tab.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_Small, SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
    ' The selected tab image depends on the theme: the new theme uses a light icon against the
    ' highlighted tab, the older themes keep the dark or high-contrast icon.
    If ZenneRixUiHelper.UseNewTheme Then
      Me.AllTabPage.Tab.SelectedAppearance.Image = SharedResourceHelper.RecipLoc_Light_Small
    Else
      Me.AllTabPage.Tab.SelectedAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_Small, SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
    End If
    UltraTabControl1.TabPadding = New Size(10, 10)

    PersonTabPage.Tab.Appearance.Image = ThemeIconHelper.Tab_Icon("{ion-android-people}")
    If ZenneRixUiHelper.UseNewTheme Then
      Me.PersonTabPage.Tab.SelectedAppearance.Image = ThemeIconHelper.Tab_Selected_Icon("{ion-android-people}")
    Else
      PersonTabPage.Tab.SelectedAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Person_Dark_Small, SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
    End If

    PlaceTabPage.Tab.Appearance.Image = ThemeIconHelper.Tab_Icon("{mar-place}")
    If ZenneRixUiHelper.UseNewTheme Then
      Me.PlaceTabPage.Tab.SelectedAppearance.Image = ThemeIconHelper.Tab_Selected_Icon("{mar-place}")
    Else
      Me.PlaceTabPage.Tab.SelectedAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Place_Dark_Small, SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
    End If

    InitResourceStrings()

    ' The custom tab is shown only when the feature is enabled and a configuration set is defined;
    ' the set's value is later read unconditionally by RefreshCustomView, so both checks guard it.
    If (ZenneRixData.GetClientSettings().Main.RecipientCustomViewEnabled) Then
      If ZenneRixData.GetClientSettings.Main.RecipientCustomViewConfigurationSet.HasValue Then
        Dim sTabText As String = ResourceValuesContext.Instance.GetString(TAB_CUSTOM)
        ' A configured caption replaces the localized default; an empty caption keeps the resource
        ' text.
        If Not String.IsNullOrEmpty(ZenneRixData.GetClientSettings.Main.RecipientCustomViewCaption) Then
          sTabText = ZenneRixData.GetClientSettings.Main.RecipientCustomViewCaption
        End If
        CustomTabPageControl.Tab.Text = sTabText
      Else
        CustomTabPageControl.Tab.Visible = False
      End If
    Else
      CustomTabPageControl.Tab.Visible = False
    End If

    ' Value list bound to the Dynamic column in the standard views so the type column shows an
    ' icon instead of 0 or 1.
    recipLocTypeValueList = New ValueList
    Dim vl As ValueListItem
    vl = recipLocTypeValueList.ValueListItems.Add(0, ResourceValuesContext.Instance.GetString("place"))
    vl.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Place_Dark_Small, SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
    vl = recipLocTypeValueList.ValueListItems.Add(1, ResourceValuesContext.Instance.GetString("person"))
    vl.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Person_Dark_Small, SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
    recipLocTypeValueList.DisplayStyle = ValueListDisplayStyle.Picture

    SetupContextMenu()

    ' Unhooking first means each handler below is attached to this instance once, since removing a
    ' handler that was never added has no effect.
    CleanupResources()

    AddHandler AdvRelProcessor.FocusFieldAction, AddressOf AdvRelProcessor_FocusFieldAction
    AddHandler AdvRelProcessor.SetFieldAction, AddressOf AdvRelProcessor_SetFieldAction
    AddHandler AdvRelProcessor.SetGridColumnFilterAction, AddressOf AdvRelProcessor_SetGridColumnFilterAction
    AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    ' Selecting the all tab raises SelectedTabChanged, which calls AssignData and binds the grid
    ' for the first time.
    SelectedRecipView = TAB_ALL

  End Sub

  ''' <summary>
  ''' Every tab key, including the custom one, gets its localized caption here; the constructor may
  ''' overwrite the custom caption afterwards.
  ''' </summary>
  Private Sub InitResourceStrings()
    UltraTabControl1.Tabs.Item(TAB_ALL).Text = ResourceValuesContext.Instance.GetString(TAB_ALL)
    UltraTabControl1.Tabs.Item(TAB_PEOPLE).Text = ResourceValuesContext.Instance.GetString(TAB_PEOPLE)
    UltraTabControl1.Tabs.Item(TAB_PLACES).Text = ResourceValuesContext.Instance.GetString(TAB_PLACES)
    UltraTabControl1.Tabs.Item(TAB_CUSTOM).Text = ResourceValuesContext.Instance.GetString(TAB_CUSTOM)
  End Sub


  Private ReadOnly Property CustomViewTab As Object
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Detaches this instance from the shared processor and manifest events; the same handlers are
  ''' reattached in the constructor.
  ''' </summary>
  Private Sub CleanupResources()
    RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    RemoveHandler AdvRelProcessor.SetGridColumnFilterAction, AddressOf AdvRelProcessor_SetGridColumnFilterAction
    RemoveHandler AdvRelProcessor.FocusFieldAction, AddressOf AdvRelProcessor_FocusFieldAction
    RemoveHandler AdvRelProcessor.SetFieldAction, AddressOf AdvRelProcessor_SetFieldAction
  End Sub

  ''' <summary>
  ''' Only the named property triggers a change; the lock panel is then shown or hidden according to
  ''' IsDestinationLocked.
  ''' </summary>
  Private Sub AssetManifest_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    Select Case e.PropertyName
      Case "IsOwnerLocked"
        ShowLockControl(AssetManifest.Current.IsDestinationLocked)
    End Select
  End Sub

  ''' <summary>
  ''' Maps an external filter action onto a grid column and writes it into that column's filter-row
  ''' cell, optionally clearing others and applying the filter.
  ''' </summary>
  Private Sub AdvRelProcessor_SetGridColumnFilterAction(act As ActionType.SetGridColumnFilterAction)
    Dim gridColumnName As String = Nothing
    Select Case act.GridColumn
      Case ActionType.GridFilterColumn.FullName
        gridColumnName = "FullName"
      Case ActionType.GridFilterColumn.Dynamic
        gridColumnName = "Dynamic"
      Case Else
        ' Recipient variable columns are contiguous enum members, so their offset gives the
        ' number: a value two above Recipient_RecipVar1 yields nVar 3 and column RecipVar3.
        ' Anything outside that range leaves the name empty and the action is ignored.
        If act.GridColumn >= ActionType.GridFilterColumn.Recipient_RecipVar1 AndAlso act.GridColumn <= ActionType.GridFilterColumn.Recipient_RecipVar10 Then
          Dim nVar As Int32 = Convert.ToInt32(act.GridColumn) - CType(ActionType.GridFilterColumn.Recipient_RecipVar1, Int32) + 1
          gridColumnName = "RecipVar" & nVar.ToString
        End If
    End Select
    ' We found the column name to filter
    If Not String.IsNullOrEmpty(gridColumnName) Then
      ' The custom view may not have the mapped column, and without a filter row there is no cell
      ' to write, so both cases exit quietly.
      If (Not RecipLocGrid.DisplayLayout.Bands(0).Columns.Exists(gridColumnName)) Then
        Return
      End If

      If (RecipLocGrid.DisplayLayout.Rows.FilterRow Is Nothing) Then
        Return
      End If

      If act.ClearAllColumnFiltersFirst Then
        ' Set all filter conditions to blank
        If (RecipLocGrid.Rows.FilterRow IsNot Nothing) Then
          ' Blanking every filter cell before setting the new one makes the action's filter the
          ' only active condition once it is applied.
          Dim cells As CellEnumerator = RecipLocGrid.Rows.FilterRow.Cells.GetEnumerator
          While cells.MoveNext()
            Dim filterCell As UltraGridFilterCell = CType(cells.Current(), UltraGridFilterCell)
            filterCell.Value = ""
          End While
        End If
      End If

      ' The operator is changed only when the action asks for a specific one and its integer value
      ' is a defined grid operator; the value is cast by number, so both enums must share
      ' numbering.
      If (Not act.FilterComparisonType = ActionType.GridFilterType.Default) AndAlso (System.Enum.IsDefined(GetType(FilterComparisionOperator), CType(act.FilterComparisonType, Integer))) Then
        Dim cfgFilterComparisonType As Infragistics.Win.UltraWinGrid.FilterComparisionOperator = CType(Convert.ToInt32(act.FilterComparisonType), Infragistics.Win.UltraWinGrid.FilterComparisionOperator)
        CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell).FilterOperator = cfgFilterComparisonType
      End If

      Dim sVal As String = Nothing

      ' The value is written only if the action can translate it to text; otherwise the cell keeps
      ' its current text.
      If act.TryTranslateValue(sVal) Then
        CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell).Value = sVal
      End If

      If (act.ApplyFilter) Then
        ' With lazy loading the in-memory filter alone would only narrow already-loaded rows, so
        ' the server lookup is run as well using the filter row's contents.
        If ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled Then
          CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell).ApplyFilters()
          PerformLazyLoadLookup()
        Else
          CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell).ApplyFilters()
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Sets a filter-row cell from an external field action and applies it immediately; unlike the
  ''' filter action there is no operator change and no server lookup.
  ''' </summary>
  Private Sub AdvRelProcessor_SetFieldAction(action As ActionType.SetDesktopFieldAction)
    Dim gridColumnName As String = ""

    Select Case action.Field.Field
      Case Desktop.AdvRelsDesktopSetField_ID.RecipName
        gridColumnName = "FullName"
      Case Desktop.AdvRelsDesktopSetField_ID.RecipSpeedCode
        gridColumnName = "Dynamic"
      Case Desktop.AdvRelsDesktopSetField_ID.RecipEmail
        gridColumnName = "EmailAddress"
      Case Desktop.AdvRelsDesktopSetField_ID.RecipVar
        ' The var id is read through Value, so a RecipVar action is expected to carry an id; for
        ' example id 4 targets RecipVar4.
        gridColumnName = "RecipVar" & action.Field.VarId.Value.ToString
      Case Else
        Return
    End Select

    ' We found the column name to filter
    Dim filterCell As UltraGridFilterCell = Nothing
    ' The cell check protects the custom view, whose columns come from the server and may not
    ' include the mapped field.
    If DirectCast(RecipLocGrid.Rows.FilterRow, UltraGridRow).Cells.Exists(gridColumnName) Then
      filterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell)
      Dim sVal As String = Nothing
      If action.TryTranslateValue(sVal) Then
        filterCell.Value = sVal
        filterCell.ApplyFilters()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Moves keyboard focus into a filter-row cell and selects text as the action specifies, without
  ''' changing the filter value.
  ''' </summary>
  Private Sub AdvRelProcessor_FocusFieldAction(action As ActionType.FocusDesktopFieldAction)
    Dim gridColumnName As String = ""
    ' Fields not listed leave the column name empty, which the existence check below is relied on
    ' to reject.
    Select Case action.Field.Field
      Case ActionType.FocusDesktopFieldAction.FocusFields.RecipName
        gridColumnName = "FullName"
      Case ActionType.FocusDesktopFieldAction.FocusFields.RecipSpeedCode
        gridColumnName = "Dynamic"
      Case ActionType.FocusDesktopFieldAction.FocusFields.RecipVar
        gridColumnName = "RecipVar" & action.Field.VarId.ToString
    End Select

    ' We found the column name to filter
    If DirectCast(RecipLocGrid.Rows.FilterRow, UltraGridRow).Cells.Exists(gridColumnName) Then
      Dim filterCell As UltraGridFilterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(gridColumnName), UltraGridFilterCell)
      filterCell.Activate()
      ' Edit mode must be entered before SelectText so there is an editor whose text can be
      ' selected.
      RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)
      AdvRelProcessor.SelectText(filterCell, action.Selection)
    End If
  End Sub

  ''' <summary>
  ''' Creates each context-menu tool once with a unique key, registers them with the toolbars
  ''' manager, and then places instances of them into the popup menus by key.
  ''' </summary>
  Private Sub SetupContextMenu()

    _addAlertTool = New ButtonTool("RecipLoc.AddAlert")
    _addAlertTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("add_alert")
    _addAlertTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Flag_Dark_HighContrast_Small

    _addRecipientTool = New ButtonTool("RecipLoc.AddButtonTool")
    _addRecipientTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("add_recipient")
    _addRecipientTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_Small, SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
    ' Hide the "Add Recipient" option if the user isn't in the Administrator group
    _addRecipientTool.SharedProps.Visible = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.AdministerRecipientRecords)

    _printRecipientLabelTool = New ButtonTool("RecipLoc.PrintLabel")
    _printRecipientLabelTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_recipient_label")
    _printRecipientLabelTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.PrintRecipLabel_Dark_16x16

    _lockTableTool = New ButtonTool("RecipLoc.Lock")
    _lockTableTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("lock")
    _lockTableTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Lock_Small

    _refreshRecipientsTool = New ButtonTool("RecipLoc.Refresh")
    _refreshRecipientsTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("refresh")
    _refreshRecipientsTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Refresh_Green_16x16

    _searchRecipientTool = New PopupMenuTool("RecipLoc.Search")
    _searchRecipientTool.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.Segmented
    _searchRecipientTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("search")
    _searchRecipientTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13

    _searchRecipientOnDestOrOwnerTool = New ButtonTool("RecipLoc.Search.OwnerOrDestination")
    _searchRecipientOnDestOrOwnerTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("owner_or_destination")

    _searchRecipientOnCurrentTool = New ButtonTool("RecipLoc.Search.Current")
    _searchRecipientOnCurrentTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("current")

    _searchRecipientOnDestTool = New ButtonTool("RecipLoc.Search.Destination")
    _searchRecipientOnDestTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("destination")


    _searchRecipientOnOwnerTool = New ButtonTool("RecipLoc.Search.Owner")
    _searchRecipientOnOwnerTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("owner")

    ' Tools must be in the manager's collection before a menu can add instances of them by key.
    UltraToolbarsManager1.Tools.AddRange(New ToolBase() {_addAlertTool, _addRecipientTool, _printRecipientLabelTool, _lockTableTool, _refreshRecipientsTool, _searchRecipientTool, _searchRecipientOnOwnerTool, _searchRecipientOnCurrentTool, _searchRecipientOnDestOrOwnerTool, _searchRecipientOnDestTool})

    ' The following code links the tools together
    recipGridContextMenu = New PopupMenuTool("RecipGridContextMenu")
    UltraToolbarsManager1.Tools.Add(recipGridContextMenu)
    recipGridContextMenu.Tools.AddTool(_addRecipientTool.Key)
    recipGridContextMenu.Tools.AddTool(_addAlertTool.Key)
    ' IsFirstInGroup draws a separator above the item, splitting the menu into add, print, search,
    ' lock and refresh groups.
    recipGridContextMenu.Tools.AddTool(_printRecipientLabelTool.Key).InstanceProps.IsFirstInGroup = True
    recipGridContextMenu.Tools.AddTool(_searchRecipientTool.Key).InstanceProps.IsFirstInGroup = True
    recipGridContextMenu.Tools.AddTool(_lockTableTool.Key).InstanceProps.IsFirstInGroup = True
    recipGridContextMenu.Tools.AddTool(_refreshRecipientsTool.Key).InstanceProps.IsFirstInGroup = True

    ' These four items form the search submenu; clicking the segmented parent itself is handled
    ' like the owner-or-destination item in ToolClick.
    _searchRecipientTool.Tools.AddTool(_searchRecipientOnDestOrOwnerTool.Key)
    _searchRecipientTool.Tools.AddTool(_searchRecipientOnDestTool.Key)
    _searchRecipientTool.Tools.AddTool(_searchRecipientOnOwnerTool.Key)
    _searchRecipientTool.Tools.AddTool(_searchRecipientOnCurrentTool.Key)

  End Sub

  ''' <summary>
  ''' Gets or sets the selected recipient empId value
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property SelectedRecipientEmpId As String
    Get
      ' Returns Nothing when no row is active or the active row is the filter or add row, so
      ' callers can treat Nothing as no selection.
      If (RecipLocGrid.ActiveRow IsNot Nothing AndAlso RecipLocGrid.ActiveRow.IsDataRow) Then
        Return Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("EmpID"))
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' An empty value clears both selection and active row; otherwise a linear scan runs only
      ' when the active row is not already the requested one.
      If (String.IsNullOrEmpty(value)) Then
        RecipLocGrid.Selected.Rows.Clear()
        RecipLocGrid.ActiveRow = Nothing
      Else
        If (RecipLocGrid.ActiveRow Is Nothing OrElse Not RecipLocGrid.ActiveRow.IsDataRow OrElse
            Not String.Equals(DirectCast(RecipLocGrid.ActiveRow.GetCellValue("EmpID"), String), value, StringComparison.OrdinalIgnoreCase)) Then
          ' Need to locate the Row with the associated empId
          For i As Integer = 0 To RecipLocGrid.Rows.Count - 1 Step 1
            ' Comparison ignores case, and the first matching top-level row wins; if no row
            ' matches, the current selection is left as it was.
            If (String.Equals(DirectCast(RecipLocGrid.Rows(i).GetCellValue("EmpID"), String), value, StringComparison.OrdinalIgnoreCase)) Then
              ' We just made the needed row the active one
              RecipLocGrid.ActiveRow = RecipLocGrid.Rows(i)
              RecipLocGrid.Selected.Rows.Clear()
              RecipLocGrid.Rows(i).Selected = True
              RecipLocGrid.ActiveRowScrollRegion.ScrollRowIntoView(RecipLocGrid.Rows(i))
              Exit For
            End If
          Next
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets the selected recipient name
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property SelectedRecipientName As String
    Get
      If (RecipLocGrid.ActiveRow IsNot Nothing AndAlso RecipLocGrid.ActiveRow.IsDataRow) Then
        Return Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("FullName"))
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds a new RecipientRecord from the active row's data on every read; Nothing when no data
  ''' row is active.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property SelectedRecipient As RecipientRecord
    Get
      Dim recipientRow As DataRow = SelectedRecipientDataRow
      If recipientRow IsNot Nothing Then
        Return New RecipientRecord(recipientRow)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' The grid is bound to a DataView, so each data row's ListObject is a DataRowView whose
  ''' underlying DataRow is returned.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property SelectedRecipientDataRow As DataRow
    Get
      If (RecipLocGrid.ActiveRow IsNot Nothing AndAlso RecipLocGrid.ActiveRow.IsDataRow) Then
        Dim drv As DataRowView = DirectCast(RecipLocGrid.ActiveRow.ListObject, DataRowView)
        Return drv.Row
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Publishes the newly active recipient to the shared manifest, except before the first data load
  ''' and while the client is in recall mode.
  ''' </summary>
  Private Sub RecipLocGrid_AfterRowActivate(sender As Object, e As EventArgs) Handles RecipLocGrid.AfterRowActivate
    Dim activeRow As UltraGridRow = RecipLocGrid.ActiveRow
    UpdateFilterOperatorAppearnce(RecipLocGrid)
    If (Not _bIsFirstDataLoad) Then
      Dim empId As String = SelectedRecipientEmpId
      Dim desktopMode As DesktopClientProcessType = AssetManifest.Current.Mode
      If (desktopMode <> DesktopClientProcessType.Recall) Then
        ' Activating the filter row also lands here, in which case SelectedRecipientEmpId is
        ' Nothing and the manifest destination is cleared.
        AssetManifest.Current.DestinationId = empId
        ' Only the custom view stores the whole row as the custom recipient, since its columns
        ' come from the server rather than the standard table.
        If activeRow.IsDataRow AndAlso IsCustomViewSelected Then
          Dim currentRecipRow As DataRow = DirectCast(RecipLocGrid.ActiveRow.ListObject, DataRowView).Row
          AssetManifest.Current.CustomRecipient = New RecipientRecord(currentRecipRow)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Applies the configured default operator to every filter cell; an unset or undefined operator
  ''' value leaves the grid's own defaults in place. Called once after the first bind.
  ''' </summary>
  Private Sub SetFilterOperands()
    Dim nFilterOpVal As Nullable(Of Integer) = ZenneRixData.GetClientSettings.Sort.RecipientFilterType
    If nFilterOpVal.HasValue Then
      If System.Enum.IsDefined(GetType(Infragistics.Win.UltraWinGrid.FilterComparisionOperator), nFilterOpVal.Value) Then
        Dim foFilterOp As Infragistics.Win.UltraWinGrid.FilterComparisionOperator = CType(nFilterOpVal.Value, Infragistics.Win.UltraWinGrid.FilterComparisionOperator)
        For Each fc As UltraGridFilterCell In RecipLocGrid.Rows.FilterRow.Cells
          fc.FilterOperator = foFilterOp
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' Dropping the snapshot makes the next standard-view layout use the defaults set in
  ''' InitializeLayoutStandardViews.
  ''' </summary>
  Public Sub ClearGridLayout()
    _gridLayoutProperties = Nothing
  End Sub

  ''' <summary>
  ''' Snapshot of the recipient grid's user layout, taken before a tab switch rebinds the grid and
  ''' resets its layout.
  ''' </summary>
  Private Sub CaptureGridLayout()
    _gridLayoutProperties = (New Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixGridControl(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.GridID.Recipient, RecipLocGrid)).CaptureProperties()
  End Sub

  ''' <summary>
  ''' Color.Empty is treated as a request to reset the operator text color to its default rather
  ''' than to set an empty color.
  ''' </summary>
  Private Sub UpdateFilterOperatorAppearnce(grid As UltraWinGrid.UltraGrid, textColor As Color)
    Dim colEnum As ColumnEnumerator = grid.DisplayLayout.Bands(0).Columns.GetEnumerator()
    While colEnum.MoveNext()
      Dim col As UltraGridColumn = colEnum.Current
      If (textColor = Color.Empty) Then
        col.FilterOperatorAppearance.ResetForeColor()
      Else
        col.FilterOperatorAppearance.ForeColor = textColor
      End If
    End While
  End Sub
  ''' <summary>
  ''' Operator text turns white while the filter row is active, matching its highlighted background,
  ''' and reverts to default for any other row.
  ''' </summary>
  Private Sub UpdateFilterOperatorAppearnce(grid As UltraWinGrid.UltraGrid)
    If (grid.ActiveRow IsNot Nothing AndAlso grid.ActiveRow.IsFilterRow) Then
      UpdateFilterOperatorAppearnce(grid, Color.White)
    Else
      UpdateFilterOperatorAppearnce(grid, Color.Empty)
    End If

  End Sub

  ''' <summary>
  ''' Chooses between the custom layout and the standard layouts, and tells row activation when to
  ''' store a custom recipient.
  ''' </summary>
  Private ReadOnly Property IsCustomViewSelected As Boolean
    Get
      Return CustomTabPageControl.Tab.Selected
    End Get
  End Property

  ''' <summary>
  ''' Fires whenever the grid gets a new data source; the layout is fully reset so the columns from
  ''' a previous tab do not carry over.
  ''' </summary>
  Private Sub RecipLocGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) _
      Handles RecipLocGrid.InitializeLayout
    ' Rules load lazily here; with an empty setting the field stays Nothing and loading is retried
    ' on each later layout initialization.
    If _highlightRules Is Nothing Then
      LoadRecipientHighlightRules()
    End If

    e.Layout.Reset()
    e.Layout.Override.Reset()
    ZenneRixUiHelper.SetupGridSharedDisplayLayout(RecipLocGrid)

    If (Me.IsCustomViewSelected) Then
      InitializeLayoutCustomView(sender, e)
      Return
    Else
      InitializeLayoutStandardViews(sender, e)
    End If
  End Sub

  ''' <summary>
  ''' Configures the fixed standard columns by name; the data source is expected to contain EmpID,
  ''' FullName, RecipVar1 to RecipVar10, EmailAddress and Dynamic.
  ''' </summary>
  Private Sub InitializeLayoutStandardViews(sender As Object, e As InitializeLayoutEventArgs)
    Dim LRGrid As UltraGrid = DirectCast(sender, UltraGrid)
    Dim drvSource As DataView = DirectCast(LRGrid.DataSource, DataView)
    Dim dtSource As DataTable = Nothing
    If (drvSource IsNot Nothing) Then
      dtSource = drvSource.Table
    End If
    Dim LRBand As UltraGridBand = e.Layout.Bands(0)

    Dim nColPos As Integer = 0

    e.Layout.Override.SelectTypeRow = SelectType.Single

    ' Cell click action set to Edit allows for one editing with 1 click
    e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
    e.Layout.Override.ColumnSizingArea = ColumnSizingArea.Default
    e.Layout.Override.RowSizing = RowSizing.Free
    e.Layout.Override.FilterOperandStyle = FilterOperandStyle.Combo
    Dim nFilterOpVal As Nullable(Of Integer) = ZenneRixData.GetClientSettings.Sort.RecipientFilterType
    ' The configured operator's name is looked up in the default-value enum, for example an
    ' operator named Contains becomes FilterOperatorDefaultValue.Contains; operators without a
    ' same-named default leave the grid default.
    If nFilterOpVal.HasValue Then
      Dim nfo As FilterComparisionOperator = CType(nFilterOpVal.Value, FilterComparisionOperator)
      If (System.Enum.IsDefined(GetType(FilterOperatorDefaultValue), nfo.ToString)) Then
        e.Layout.Override.FilterOperatorDefaultValue = CType(System.Enum.Parse(GetType(FilterOperatorDefaultValue), nfo.ToString), FilterOperatorDefaultValue)
      End If
    End If
    e.Layout.Override.FilterOperatorLocation = FilterOperatorLocation.WithOperand
    e.Layout.Override.FilterUIType = FilterUIType.FilterRow
    e.Layout.ColumnChooserEnabled = Win.DefaultableBoolean.True

    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
    e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
    e.Layout.Override.RowFilterAction = RowFilterAction.HideFilteredOutRows
    e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
    e.Layout.Override.RowSelectors = Win.DefaultableBoolean.True

    Dim col As UltraGridColumn = Nothing

    ' Column keys are taken from the table's own column names, so a missing column in the source
    ' fails here rather than silently.
    col = LRBand.Columns(dtSource.Columns("EmpID").ColumnName)
    col.Header.Caption = ResourceValuesContext.Instance.GetString("emp_id")
    col.Hidden = True

    col = LRBand.Columns(dtSource.Columns("FullName").ColumnName)
    col.Hidden = False
    col.SortIndicator = SortIndicator.Ascending
    col.Header.Caption = ResourceValuesContext.Instance.GetString("Name")
    col.Header.VisiblePosition = nColPos
    nColPos += 1
    col.Width = 200

    Dim recipVars As IntraVarDescriptionCollection = ZenneRixData.GetRecipVars()

    ' Position tracking: FullName takes 0, then the counter is incremented before each assignment,
    ' so RecipVar1 to RecipVar10 take 2 to 11, EmailAddress 12 and Dynamic 13.
    For nVar As Integer = 1 To 10 Step 1
      col = LRBand.Columns(dtSource.Columns("RecipVar" & nVar.ToString).ColumnName)
      Dim varDesc As IntraVarDescription = recipVars(nVar)
      ' Each variable column's visibility and upper-cased caption come from the client's recipient
      ' variable definitions, indexed by the same 1 to 10 number.
      col.Hidden = Not varDesc.Enabled
      col.Header.Caption = varDesc.Name.ToUpper
      nColPos += 1
      col.Header.VisiblePosition = nColPos
    Next

    col = LRBand.Columns(dtSource.Columns("EmailAddress").ColumnName)
    col.Hidden = False
    col.Header.Caption = ResourceValuesContext.Instance.GetString("email_address")
    nColPos += 1
    col.Header.VisiblePosition = nColPos

    Dim recTypeCol As UltraGridColumn = Nothing
    col = LRBand.Columns(dtSource.Columns("Dynamic").ColumnName)
    recTypeCol = col
    col.ValueList = recipLocTypeValueList
    col.Style = ColumnStyle.DropDownValidate
    col.Header.Caption = ResourceValuesContext.Instance.GetString("type")
    nColPos += 1
    col.Header.VisiblePosition = nColPos

    ' The type column uses the filter UI provider for its operand instead of the combo style set
    ' for the whole band.
    col.FilterOperandStyle = FilterOperandStyle.FilterUIProvider

    If _bIsFirstDataLoad Then
      If LRGrid.DataSource IsNot Nothing Then
        Dim nRowCount As Integer = drvSource.Count
        ' Need to avoid auto-resize on initial load for large data sets (in excess of 2000 rows)
        ' The auto-resize on the initial load will process anyway when the data is returned from the server
        If nRowCount > 0 AndAlso nRowCount < 2000 Then
          LRBand.PerformAutoResizeColumns(True, PerformAutoSizeType.AllRowsInColumn)
        End If
      End If
    End If
    ' A captured layout is applied after the defaults so the user's sizes and positions override
    ' them.
    If (_gridLayoutProperties IsNot Nothing) Then
      Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.Grids(Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.GridID.Recipient).ApplyProperties(_gridLayoutProperties)
    End If

    ' The type column matters only when people and places are mixed, so it is hidden on the people
    ' and places tabs.
    If (SelectedRecipView = TAB_ALL) Then
      recTypeCol.Hidden = False
    Else
      recTypeCol.Hidden = True
    End If

  End Sub


  ''' <summary>
  ''' Builds the layout from whatever columns the server returned: known names get localized
  ''' captions, RecipVarN columns follow the variable definitions, and anything else is hidden.
  ''' </summary>
  Private Sub InitializeLayoutCustomView(sender As Object, e As InitializeLayoutEventArgs)
    Dim grid As UltraGrid = DirectCast(sender, UltraGrid)
    Dim drvSource As DataView = DirectCast(grid.DataSource, DataView)
    Dim dtSource As DataTable = Nothing
    If (drvSource IsNot Nothing) Then
      dtSource = drvSource.Table
    End If

    Dim band As UltraGridBand = e.Layout.Bands(0)

    e.Layout.Override.FilterOperandStyle = FilterOperandStyle.Combo
    e.Layout.Override.AllowRowFiltering = Win.DefaultableBoolean.True
    e.Layout.Override.FilterUIType = FilterUIType.FilterRow
    ' Filters evaluate when Enter is pressed or the cell is left, not per keystroke; Enter in this
    ' view also reloads the data from the server.
    e.Layout.Override.FilterEvaluationTrigger = FilterEvaluationTrigger.OnEnterKeyOrLeaveCell

    e.Layout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
    e.Layout.Override.FilterOperatorLocation = FilterOperatorLocation.WithOperand

    e.Layout.Override.FilterClearButtonLocation = FilterClearButtonLocation.Row
    ' Matches names such as RecipVar7 or recipvar7 and captures the number, which selects the
    ' variable definition; for RecipVar7 the header becomes definition 7's name, or the column is
    ' hidden if that variable is disabled.
    Dim reCustomRecipVar As New System.Text.RegularExpressions.Regex("^RecipVar(?<id>\d+)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    Dim nColPos As Int32 = 0
    For Each col As DataColumn In dtSource.Columns
      Dim bHidden As Boolean = True
      Dim sHeader As String = Nothing

      If (col.ColumnName IsNot Nothing) Then
        bHidden = False
        sHeader = col.ColumnName
        Select Case col.ColumnName.ToLower
          Case "empid"
            bHidden = True
          Case "firstname"
            sHeader = ResourceValuesContext.Instance.GetString("first_name")
          Case "lastname"
            sHeader = ResourceValuesContext.Instance.GetString("last_name")
          Case "fullname"
            sHeader = ResourceValuesContext.Instance.GetString("fullname")
          Case "emailaddress"
            sHeader = ResourceValuesContext.Instance.GetString("email_address")
          Case Else
            Dim recMatch As System.Text.RegularExpressions.Match = reCustomRecipVar.Match(col.ColumnName)
            If (recMatch.Success) Then
              Dim varId As Int32 = Convert.ToInt32(recMatch.Groups("id").Value)
              Dim varDesc As IntraVarDescription = ZenneRixData.GetRecipVars()(varId)
              If (Not varDesc.Enabled) Then
                bHidden = True
              Else
                sHeader = varDesc.Name
              End If
            Else
              bHidden = True
            End If
        End Select
      End If
      ' Every column, hidden or not, takes the next position, so visible order follows the
      ' server's column order.
      Dim bandCol As UltraGridColumn = band.Columns(col.ColumnName)
      bandCol.Hidden = bHidden
      bandCol.Header.Caption = sHeader
      bandCol.Header.VisiblePosition = nColPos
      nColPos += 1
    Next

  End Sub

  ''' <summary>
  ''' Fetches the custom view for the configured set with the current filter parameters and binds a
  ''' fresh DataView; failures are shown to the user and leave the previous data bound.
  ''' </summary>
  Private Sub RefreshCustomView()
    Try
      Dim cvParams As Dictionary(Of String, String) = GetCustomViewParameters()
      Dim nConfigurationSet As Int32 = ZenneRixData.GetClientSettings.Main.RecipientCustomViewConfigurationSet.Value
      Dim ds As DataSet = IntraDesktopServiceProxy.Instance.Service.GetCustomRepientViewData(nConfigurationSet, cvParams)
      RecipLocGrid.DataSource = New DataView(ds.Tables(0))
    Catch ex As Exception
      MessageBoxHelper.ShowErrorMessage(Me, "An error occurred while loading custom recipient view data.", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Binds the grid to the data for the selected tab; any tab other than all, people or custom
  ''' falls through to the places view.
  ''' </summary>
  Public Sub AssignData()
    If AllTabPage.Tab.Selected Then
      RecipLocGrid.DataSource = ZenneRixData.GetAllRecipientsView()
    ElseIf PersonTabPage.Tab.Selected Then
      RecipLocGrid.DataSource = ZenneRixData.GetRecipPersonsView()
    ElseIf CustomTabPageControl IsNot Nothing AndAlso CustomTabPageControl.Tab.Selected Then
      RefreshCustomView()
    Else
      RecipLocGrid.DataSource = ZenneRixData.GetRecipLocationsView()
    End If

    ' A new source invalidates the old selection, so the grid starts with no active row and the
    ' manifest is not updated until the user picks one.
    RecipLocGrid.Selected.Rows.Clear()
    RecipLocGrid.ActiveRow = Nothing

    ' Filter operators can be set only after the first bind has created the filter row; clearing
    ' the flag afterwards enables manifest updates on row activation.
    If (_bIsFirstDataLoad) Then
      SetFilterOperands()
      _bIsFirstDataLoad = False
    End If

    ' A rebind changes the visible row count, so the lazy-load instruction image may need to
    ' appear or disappear.
    RefreshLazyLoadMessageView()
  End Sub

  ''' <summary>
  ''' Gets or sets the selected recipient view tab key value ...
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property SelectedRecipView As String
    Get
      ' Returns the selected tab's key, one of the TAB_ constants; the setter ignores empty values
      ' and keys with no matching tab.
      If UltraTabControl1.SelectedTab IsNot Nothing Then
        Return UltraTabControl1.SelectedTab.Key
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      If Not String.IsNullOrEmpty(value) Then
        If UltraTabControl1.Tabs.Exists(value) Then
          UltraTabControl1.Tabs(value).Selected = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Capturing the layout before the switch lets the rebind in SelectedTabChanged restore the
  ''' user's column setup.
  ''' </summary>
  Private Sub UltraTabControl1_SelectedTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) _
      Handles UltraTabControl1.SelectedTabChanging
    CaptureGridLayout()
  End Sub

  Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
    ' The sole purpose of this event handler is to do one thing - assign data to the grid that is on the
    ' tab SharedControlsPage - this simplifies the behavior of the grid - this event handler gets called whenever
    ' a tab changes
    AssignData()
  End Sub

  ''' <summary>
  ''' Runs for each row as it is created or refreshed: sets editability, bolds the name and applies
  ''' the first matching highlight rule.
  ''' </summary>
  Private Sub RecLocDataGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) _
      Handles RecipLocGrid.InitializeRow

    ' Only the add row accepts edits; data rows are read-only so single clicks select rather than
    ' edit.
    If e.Row.IsAddRow Then
      e.Row.Activation = Win.UltraWinGrid.Activation.AllowEdit
    Else
      e.Row.Activation = Win.UltraWinGrid.Activation.NoEdit
    End If

    If e.Row.IsDataRow Then
      e.Row.Cells("FullName").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End If

    If (_highlightRules IsNot Nothing) Then
      ' Only fields that exist as cells are passed, so a rule on a column missing from the current
      ' view sees no value for it.
      Dim fieldNames() As String = _highlightRules.GetFields()
      Dim dataDict As New Dictionary(Of String, String)(fieldNames.Length)
      For Each fieldName As String In fieldNames
        If e.Row.Cells.Exists(fieldName) Then
          dataDict.Add(fieldName, Convert.ToString(e.Row.Cells(fieldName).Value))
        End If
      Next
      Dim rule As HighlightRule = _highlightRules.FindMatch(dataDict)
      If (rule IsNot Nothing) Then
        ' rule exists
        e.Row.Appearance = HighlightRulesAppearanceControl.CreateInfragisticsAppearance(rule.Appearance)
      Else
        ' rule does not exist - clear the existing colors specified
        ' This should clear the appearance back to the default
        e.Row.Appearance.Reset()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Edit mode is closed first so a pending filter-cell edit is committed before focus moves on.
  ''' </summary>
  Private Sub OnFocusNextControl()
    RecipLocGrid.PerformAction(UltraGridAction.ExitEditMode)
    RaiseEvent FocusNextControl(Me, System.EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Keyboard routing: Tab leaves the control, Escape clears every filter, arrow keys move around
  ''' the filter row, and printable keys on data rows are redirected into the filter row.
  ''' </summary>
  Private Sub RecipLocGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles RecipLocGrid.KeyDown
    ' In the custom view Enter reloads server data but does not return, so the filter-row handling
    ' below still runs.
    If (Me.IsCustomViewSelected) Then
      Select Case e.KeyCode
        Case Keys.Enter
          RefreshCustomView()
          e.Handled = True
      End Select
    End If
    Select Case e.KeyCode
      Case Keys.Tab
        OnFocusNextControl()
        e.Handled = True
        Return
      Case Keys.Escape
        RecipLocGrid.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        e.Handled = True
        Return
      Case Else
        ' All filter-row key handling ends with Return, so typed characters there go straight into
        ' the filter cell instead of the redirection at the bottom.
        If (RecipLocGrid.ActiveRow IsNot Nothing) Then
          If (RecipLocGrid.ActiveRow.IsFilterRow) Then
            ' Takes care of directional arrows in the FilterRow
            Dim filterCell As UltraGridFilterCell = DirectCast(RecipLocGrid.ActiveCell, UltraGridFilterCell)

            Select Case e.KeyCode
              Case Keys.Down
                ' Allow the user to move from the filter row to the rows below by using the down key
                Dim nextRow As UltraGridRow = RecipLocGrid.Rows.GetRowAtVisibleIndex(RecipLocGrid.ActiveRow.VisibleIndex + 1)
                If (nextRow IsNot Nothing) Then
                  nextRow.Activate()
                End If
                e.Handled = True
              Case Keys.Up
                ' No up from the filter row
                e.Handled = True
              ' Enter is left unhandled so the grid still applies the filter; with lazy loading
              ' the server lookup follows.
              Case Keys.Enter
                PerformLazyLoadLookup()
              Case Keys.Left
                ' The active cell may not be a filter cell, so the cast can yield Nothing, in
                ' which case arrow keys get default handling.
                If (filterCell Is Nothing) Then
                  Exit Select
                End If
                If (filterCell.IsInEditMode) Then
                  ' While editing, Left leaves the cell only when the caret is at position 0;
                  ' otherwise it moves within the text.
                  If (filterCell.SelStart <= 0) Then
                    ' Move to the left
                    Dim colLeft As UltraGridColumn = filterCell.Column.GetRelatedVisibleColumn(VisibleRelation.Previous)
                    If (colLeft IsNot Nothing) Then
                      Dim filterCellLeft As UltraGridFilterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(colLeft), UltraGridFilterCell)
                      filterCellLeft.Activate()
                      RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)
                      filterCellLeft.SelectAll()
                      e.Handled = True
                    End If
                  End If
                Else
                  ' Move to the left
                  Dim colLeft As UltraGridColumn = filterCell.Column.GetRelatedVisibleColumn(VisibleRelation.Previous)
                  If (colLeft IsNot Nothing) Then
                    Dim filterCellLeft As UltraGridFilterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(colLeft), UltraGridFilterCell)
                    filterCellLeft.Activate()
                    RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)
                    filterCellLeft.SelectAll()
                    e.Handled = True
                  End If
                End If
              Case Keys.Right
                If (filterCell Is Nothing) Then
                  Exit Select
                End If
                If (filterCell.IsInEditMode) Then
                  ' While editing, Right leaves the cell only when the caret is past the last
                  ' character, e.g. at 5 in a 5-character filter.
                  If (filterCell.SelStart >= filterCell.Text.Length) Then
                    ' Move to the right
                    Dim colRight As UltraGridColumn = filterCell.Column.GetRelatedVisibleColumn(VisibleRelation.Next)
                    If (colRight IsNot Nothing) Then
                      Dim filterCellRight As UltraGridFilterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(colRight), UltraGridFilterCell)
                      filterCellRight.Activate()
                      RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)
                      filterCellRight.SelectAll()
                      e.Handled = True
                    End If
                  End If
                Else
                  ' Move to the right
                  Dim colRight As UltraGridColumn = filterCell.Column.GetRelatedVisibleColumn(VisibleRelation.Next)
                  If (colRight IsNot Nothing) Then
                    Dim filterCellRight As UltraGridFilterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(colRight), UltraGridFilterCell)
                    filterCellRight.Activate()
                    RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)
                    filterCellRight.SelectAll()
                    e.Handled = True
                  End If
                End If
            End Select
            Return
          End If
        End If
    End Select

    ' A printable key on a data row jumps to the filter row, selects its text and resends the key,
    ' so the typed character replaces the old filter.
    If (KeysHelper.IsInputCharKey(e.KeyCode)) Then
      SetFilterFocus().SelectAll()
      InputHelper.SendKey(e.KeyCode)
      e.Handled = True
    End If
  End Sub

  ''' <summary>
  ''' Does nothing unless lazy loading is on; after loading, the first visible row is activated so
  ''' the results can be navigated at once.
  ''' </summary>
  Private Sub PerformLazyLoadLookup()
    If ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled Then
      LoadRecipsDynamically()
      If RecipLocGrid.Rows.Count > 0 Then
        RecipLocGrid.Rows.GetRowAtVisibleIndex(0).Activate()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Loads recipients from the server using the filter row's conditions while keeping the user's
  ''' grid layout across the rebind.
  ''' </summary>
  Private Sub LoadRecipsDynamically()
    Try
      ' The instruction image is cleared before the wait image is shown so the two do not overlap.
      _bShowLazyLoadRecipMessage = False
      UpdateLazyLoadMessage(bCreateNewImage:=True)
      DynamicRecipientLoader.ShowGridWaitImage(True, RecipLocGrid)
      Cursor.Current = Cursors.WaitCursor
      Using strm As New IO.MemoryStream
        ' The layout is saved to memory before the rebind and loaded back afterwards with the same
        ' category value, so sizes, sort and filters survive AssignData's layout reset.
        RecipLocGrid.DisplayLayout.Save(strm, CType(4132, Infragistics.Win.UltraWinGrid.PropertyCategories))
        Dim filterClauses() As RecipientFilterClause = DynamicRecipientLoader.BuildRecipientFilter(RecipLocGrid)
        ' Loading without conditions is refused; the early Return still runs the Finally block,
        ' which hides the wait image and restores the cursor.
        If filterClauses Is Nothing OrElse filterClauses.Length <= 0 Then
          MessageBox.Show(Me, "You must first specify filter conditions.", "Specify Filter Conditions", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Return
        End If
        Dim lFilterClauses As New List(Of RecipientFilterClause)(filterClauses)
        ' Every server request carries one extra Special clause equal to "1" on top of the user's
        ' conditions.
        lFilterClauses.Add(New RecipientFilterClause(RecipientFilterField.Special, SearchComparisonType.Equals, "1"))
        ZenneRixData.LoadRecipients(lFilterClauses.ToArray())
        AssignData()
        strm.Seek(0, SeekOrigin.Begin)
        RecipLocGrid.DisplayLayout.Load(strm, CType(4132, Infragistics.Win.UltraWinGrid.PropertyCategories))
      End Using
    Catch ex As Exception
      Throw
    Finally
      DynamicRecipientLoader.ShowGridWaitImage(False, RecipLocGrid)
      RefreshLazyLoadMessageView()
      Cursor.Current = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Right-click selects the row under the pointer and tailors the context menu to the current tab
  ''' before showing it.
  ''' </summary>
  Private Sub RecipLocGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles RecipLocGrid.MouseUp
    Dim LRGrid As UltraGrid = DirectCast(sender, UltraGrid)


    ' Only display the context menu for the Recip grid if the right mouse button is pressed.
    If (e.Button = MouseButtons.Right) Then
      ' Do not display the context menu for adding alerts etc on the Add New row
      Dim activeRow As UltraGridRow = UltraGridHelper.GetLastEnteredRow(LRGrid)
      Dim isValidRow As Boolean = (activeRow IsNot Nothing AndAlso activeRow.IsDataRow)
      If (isValidRow) Then
        ' Right-clicking a row that is not selected drops the old selection, so only the
        ' clicked row ends up selected.
        If Not activeRow.Selected Then
          LRGrid.Selected.Rows.Clear()
          LRGrid.Refresh()
        End If

        LRGrid.ActiveRow = activeRow
        activeRow.Selected = True
      End If
      Dim recipName As String = Nothing
      Dim addButtonText As String = Nothing
      Dim addButtonImage As Image = Nothing
      ' The name and EmpID are read after the row is activated above, so they describe the clicked
      ' row rather than the previous one.
      Dim selectedRecipientName As String = Me.SelectedRecipientName
      Dim selectedRecipientEmpId As String = Me.SelectedRecipientEmpId
      Dim recipView As String = Me.SelectedRecipView
      Dim recipTypeToAdd As RecipientType
      ' The custom tab matches none of these cases, leaving the captions and image Nothing and the
      ' tag at RecipientType's default value.
      Select Case recipView
        Case TAB_ALL
          addButtonText = ResourceValuesContext.Instance.GetString("add_recipient")
          addButtonImage = ZenneRixUiHelper.SelectImage(SharedResourceHelper.RecipLoc_Dark_Small, SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
          recipTypeToAdd = RecipientType.People
          ' The localized alert caption takes the recipient name as an argument, so it reads as an
          ' alert for that name.
          recipName = ResourceValuesContext.Instance.GetString("add_alert_for_blank", selectedRecipientName)
        Case TAB_PEOPLE
          addButtonText = "Add Person"
          addButtonImage = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Person_Dark_Small, SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
          recipTypeToAdd = RecipientType.People
          recipName = ResourceValuesContext.Instance.GetString("add_alert_for_blank", selectedRecipientName)
        Case TAB_PLACES
          addButtonText = "Add Place"
          addButtonImage = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Recip_Place_Dark_Small, SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
          recipTypeToAdd = RecipientType.Place
          recipName = ResourceValuesContext.Instance.GetString("add_alert_for_blank", selectedRecipientName)
      End Select

      _addAlertTool.SharedProps.Caption = recipName
      _addAlertTool.SharedProps.Enabled = ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.AddAlerts)

      _addRecipientTool.SharedProps.Caption = addButtonText
      _addRecipientTool.SharedProps.AppearancesSmall.Appearance.Image = addButtonImage
      ' The tag carries the recipient type to ToolClick, which passes it to the add-recipient
      ' dialog.
      _addRecipientTool.SharedProps.Tag = recipTypeToAdd

      ' These are only enabled if the user clicks the RecipLocGrid
      _searchRecipientTool.SharedProps.Enabled = isValidRow
      ' Locking needs a concrete recipient, so the item is enabled only when a data row with an
      ' EmpID is active.
      _lockTableTool.SharedProps.Enabled = (Not String.IsNullOrEmpty(selectedRecipientEmpId))

      'print recipient label is always enabled
      recipGridContextMenu.ClosePopup()
      recipGridContextMenu.ShowPopup(LRGrid.PointToScreen(e.Location), LRGrid)
    End If
  End Sub

  ''' <summary>
  ''' Dispatches context-menu clicks by tool key; each tool's key was set once in SetupContextMenu.
  ''' </summary>
  Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

    Dim sKey As String = e.Tool.Key
    Select Case sKey
      Case _addRecipientTool.Key
        Dim rec As RecipientRecord = Nothing
        ' After a successful add, the grid is scanned from the bottom for the new EmpID, ignoring
        ' case, and that row becomes active and selected.
        rec = IntraRuntimeHelper.ShowAddNewRecipientDialog(Me, DirectCast(_addRecipientTool.SharedProps.Tag, Recipient.RecipientType))
        If (rec IsNot Nothing) Then
          For i As Integer = RecipLocGrid.Rows.Count - 1 To 0 Step -1
            If String.Equals(DirectCast(RecipLocGrid.Rows(i).GetCellValue("EmpID"), String), rec.EmpId, StringComparison.OrdinalIgnoreCase) Then
              RecipLocGrid.Selected.Rows.Clear()
              RecipLocGrid.ActiveRow = RecipLocGrid.Rows(i)
              RecipLocGrid.Rows(i).Selected = True
              Exit For
            End If
          Next
        End If

      Case _addAlertTool.Key
        RaiseEvent AddAlert(Me, EventArgs.Empty)

      Case _printRecipientLabelTool.Key
        RaiseEvent PrintRecipientLabel(Me, EventArgs.Empty)

      Case _lockTableTool.Key
        ' Toggles the shared lock flag; the lock panel appears or disappears through the
        ' manifest's change notification.
        AssetManifest.Current.IsDestinationLocked = Not AssetManifest.Current.IsDestinationLocked

      Case _refreshRecipientsTool.Key
        RefreshRecipients()

      Case _searchRecipientTool.Key,
        _searchRecipientOnDestOrOwnerTool.Key,
        _searchRecipientOnDestTool.Key,
        _searchRecipientOnOwnerTool.Key
        ' Owner and destination searches use the active row's EmpID as the owner id and set the
        ' search type according to the item clicked.
        If (RecipLocGrid.ActiveRow IsNot Nothing) Then
          Dim ds As DataSet = Nothing
          Dim searchCriteria As New GeneralSearchCriteria()
          searchCriteria.OwnerId = Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("EmpID"))

          Dim searchDescriptor As String = Nothing
          Select Case sKey
            Case _searchRecipientTool.Key, _searchRecipientOnDestOrOwnerTool.Key
              searchCriteria.RecipSearchType = BasicSearchCriteria.RecipientSearchType.OwnerOrDestination
              searchDescriptor = ResourceValuesContext.Instance.GetString("owner_or_destination")
            Case _searchRecipientOnDestTool.Key
              searchCriteria.RecipSearchType = BasicSearchCriteria.RecipientSearchType.DestinationOnly
              searchDescriptor = ResourceValuesContext.Instance.GetString("destination_is_blank")
            Case _searchRecipientOnOwnerTool.Key
              searchCriteria.RecipSearchType = BasicSearchCriteria.RecipientSearchType.OwnerOnly
              searchDescriptor = ResourceValuesContext.Instance.GetString("owner_is_blank")
          End Select

          ' Result count comes from the client's default search setting, and searches are for
          ' assets with the default output fields.
          searchCriteria.Options = New SearchOptions() With {.MaxNumReturnRecords = ZenneRixData.GetClientSettings.Misc.SearchDefaultNumRecords, .AssetSearchType = AssetSearchType.Asset}
          searchCriteria.OutputFields = SearchOutputControl.GetDefaultSearchOutputs
          ds = ZenneRixData.PerformSearch(searchCriteria, Guid.NewGuid.ToString)
          Dim dlg As New SearchResultsDialog()
          Dim recipName As String = Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("FullName"))
          ' The localized descriptor is a format string that receives the recipient's full name.
          dlg.Title = String.Format(searchDescriptor, recipName)
          dlg.AssignData(ds, searchCriteria)
          dlg.Show(Me)
        End If
      Case _searchRecipientOnCurrentTool.Key
        Dim ds As DataSet = Nothing
        ' Searches for assets currently at or with this recipient, using the active row's EmpID as
        ' the current id.
        Dim empId As String = Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("EmpID"))
        Dim searchCriteria As New GeneralSearchCriteria()
        searchCriteria.CurrentId = empId
        searchCriteria.Options = New SearchOptions() With {.MaxNumReturnRecords = ZenneRixData.GetClientSettings.Misc.SearchDefaultNumRecords, .AssetSearchType = AssetSearchType.Asset}
        searchCriteria.OutputFields = SearchOutputControl.GetDefaultSearchOutputs
        ds = ZenneRixData.PerformSearch(searchCriteria, Guid.NewGuid.ToString)
        Dim dlg As New SearchResultsDialog()
        Dim recipName As String = Convert.ToString(RecipLocGrid.ActiveRow.GetCellValue("FullName"))
        ' The Dynamic value picks the title wording: places get the at phrasing, people the with
        ' phrasing; any other value leaves the dialog's default title.
        Select Case CType(Convert.ToInt32(RecipLocGrid.ActiveRow.GetCellValue("Dynamic")), RecipientType)
          Case RecipientType.Place
            dlg.Title = ResourceValuesContext.Instance.GetString("current_items_at_blank", recipName)
          Case RecipientType.People
            dlg.Title = ResourceValuesContext.Instance.GetString("current_items_with_blank", recipName)
        End Select

        dlg.AssignData(ds, searchCriteria)
        dlg.Show(Me)

    End Select
  End Sub

  ''' <summary>
  ''' Reloads recipients from the server or the local cache depending on lazy loading, then
  ''' reselects the previously active recipient by EmpID if it is still present.
  ''' </summary>
  Private Sub RefreshRecipients()
    Try
      Cursor.Current = Cursors.WaitCursor
      Dim empId As String = SelectedRecipientEmpId
      If (ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled) Then
        LoadRecipsDynamically()
      Else
        ZenneRixData.RefreshRecipients()
        AssignData()
      End If
      Me.SelectedRecipientEmpId = empId
    Catch ex As Exception
      LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to refresh the recipients.")
    Finally
      Cursor.Current = Cursors.Default
    End Try
  End Sub
  ''' <summary>
  ''' Filters are always cleared; selection and lazily loaded rows are kept while the destination is
  ''' locked.
  ''' </summary>
  Public Sub Clear()
    Me.RecipLocGrid.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
    If Not AssetManifest.Current.IsDestinationLocked Then
      RecipLocGrid.Selected.Rows.Clear()
      RecipLocGrid.ActiveRow = Nothing

      ' With lazy loading, emptying the cached table and rebinding returns the grid to its empty
      ' state, which brings back the instruction image.
      If (ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled) Then
        Dim dtRecips As DataTable = ZenneRixData.GetRecipients
        If (dtRecips IsNot Nothing) Then
          dtRecips.Clear()
        End If
        AssignData()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Scrolls the active row into view in the active scroll region; does nothing when there is no
  ''' active row.
  ''' </summary>
  Public Sub ScrollSelectedRecipientIntoView()
    If RecipLocGrid.ActiveRow IsNot Nothing Then
      RecipLocGrid.ActiveRowScrollRegion.ScrollRowIntoView(RecipLocGrid.ActiveRow)
    End If
  End Sub

  ''' <summary>
  ''' While locked, the tab control is hidden and a docked panel shows the recipient selected at the
  ''' moment of locking; unlocking removes, unhooks and disposes that panel.
  ''' </summary>
  Private Sub ShowLockControl(ByVal bShow As Boolean)
    If bShow Then
      Me.UltraTabControl1.Visible = False
      ' The panel is created only once per lock, so repeated notifications while locked do not
      ' stack panels or reset its recipient.
      If ctlLockedRecipient Is Nothing Then
        ctlLockedRecipient = New LockedRecipientControl
        ctlLockedRecipient.Dock = DockStyle.Fill
        AddHandler ctlLockedRecipient.Unlock, AddressOf ctlLockedRecipient_Unlock
        ctlLockedRecipient.SetRecipient(Me.SelectedRecipient)
        Me.Controls.Add(ctlLockedRecipient)
      End If
    Else
      If ctlLockedRecipient IsNot Nothing Then
        Me.Controls.Remove(ctlLockedRecipient)
        RemoveHandler ctlLockedRecipient.Unlock, AddressOf ctlLockedRecipient_Unlock
        ctlLockedRecipient.Dispose()
        ctlLockedRecipient = Nothing
      End If
      Me.UltraTabControl1.Visible = True
    End If
  End Sub

  ''' <summary>
  ''' Clears the lock on the shared manifest, the same flag the lock tool toggles.
  ''' </summary>
  Private Sub ctlLockedRecipient_Unlock(sender As Object, e As EventArgs)
    AssetManifest.Current.IsDestinationLocked = False
  End Sub

  ''' <summary>
  ''' Activates the filter row and enters edit mode on the configured start column, or else the
  ''' first visible column, placing the caret at the end of any existing text. Returns Nothing while
  ''' locked or if an error is logged.
  ''' </summary>
  Public Function SetFilterFocus() As UltraGridFilterCell
    If AssetManifest.Current.IsDestinationLocked Then
      Return Nothing
    End If
    Try
      RecipLocGrid.ActiveRow = RecipLocGrid.Rows.FilterRow
      Dim filterCell As UltraGridFilterCell = Nothing

      ' The configured column is used only if the filter row has a cell with that key; otherwise
      ' the first visible column is chosen.
      If (Not String.IsNullOrEmpty(ZenneRixData.GetClientSettings().Sort.RecipientFilterInitialFocus)) Then
        Dim sRecipientFilterInitialFocus As String = ZenneRixData.GetClientSettings().Sort.RecipientFilterInitialFocus
        If (RecipLocGrid.Rows.FilterRow.Cells.Exists(sRecipientFilterInitialFocus)) Then
          filterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(sRecipientFilterInitialFocus), UltraGridFilterCell)
        End If
      End If

      If (filterCell Is Nothing) Then
        filterCell = CType(RecipLocGrid.Rows.FilterRow.Cells(RecipLocGrid.DisplayLayout.Bands(0).GetFirstVisibleCol(RecipLocGrid.ActiveColScrollRegion, False).Key), UltraGridFilterCell)
      End If
      filterCell.Activate()
      RecipLocGrid.PerformAction(UltraGridAction.EnterEditMode)

      If filterCell.Text.Length > 0 Then
        filterCell.SelStart = filterCell.Text.Length
      End If
      Return filterCell
    Catch ex As Exception
      LoggingHandler.HandleError(ex)
    End Try
    Return Nothing
  End Function

  Private Sub RecipLocSelectionControl_Leave(sender As Object, e As EventArgs) Handles Me.Leave
    ' Nonzero key state means Tab is down or its toggle bit is set; then leaving the control
    ' counts as tabbing to the next one.
    If (Win32Api.User32.GetKeyState(Keys.Tab) <> 0) Then
      OnFocusNextControl()

    End If
  End Sub

  ''' <summary>
  ''' The default tab from client settings is selected when the control loads; unknown or empty keys
  ''' keep the all tab chosen in the constructor.
  ''' </summary>
  Private Sub RecipLocSelectionControl_Load(sender As Object, e As EventArgs) Handles Me.Load
    SelectDefaultTab()
  End Sub

  Private Sub SelectDefaultTab()
    SelectedRecipView = ZenneRixData.GetClientSettings.Main.RecipientViewDefault
  End Sub

  ''' <summary>
  ''' Selects a tab by key only if it exists and is visible, setting both the active and selected
  ''' tab.
  ''' </summary>
  Private Sub SelectTab(key As String)
    If Not String.IsNullOrEmpty(key) AndAlso UltraTabControl1.Tabs.Exists(key) Then
      Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab = UltraTabControl1.Tabs(key)
      If (tab.Visible) Then
        UltraTabControl1.ActiveTab = tab
        UltraTabControl1.SelectedTab = tab
      End If
    End If
  End Sub

  ''' <summary>
  ''' Parses the highlight-rules XML from client settings; parse errors are shown to the user and
  ''' rules remain unset.
  ''' </summary>
  Private Sub LoadRecipientHighlightRules()
    Dim sRecipientHighlightRules As String = ZenneRixData.GetClientSettings.Sort.RecipientHighlightRules

    If Not String.IsNullOrEmpty(sRecipientHighlightRules) Then
      Try
        Dim rulesReader As New HighlightRulesXmlReader
        rulesReader.LoadXml(sRecipientHighlightRules)
        _highlightRules = rulesReader.Read()
      Catch ex As Exception
        LoggingHandler.DisplayAndHandleError(ex, "An error occurred reading the Recipient highlight rules setting on the Sort screen.")
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Recomputes whether the instruction image is needed and redraws only when that answer changes,
  ''' reusing the cached bitmap.
  ''' </summary>
  Private Sub RefreshLazyLoadMessageView()
    Dim grid As UltraGrid = RecipLocGrid
    Dim bOldShowLoadRecipMessage As Boolean = _bShowLazyLoadRecipMessage
    Dim gridView As DataView = DirectCast(RecipLocGrid.DataSource, DataView)
    _bShowLazyLoadRecipMessage = ShouldShowLazyLoadMessage

    If (bOldShowLoadRecipMessage <> _bShowLazyLoadRecipMessage) Then
      UpdateLazyLoadMessage(bCreateNewImage:=False)
    End If
  End Sub

  ''' <summary>
  ''' True only with lazy loading on, at most one visible row and a grid of nonzero size, since the
  ''' bitmap is drawn at the grid's size.
  ''' </summary>
  Private ReadOnly Property ShouldShowLazyLoadMessage As Boolean
    Get
      Dim grid As UltraGrid = RecipLocGrid
      Return ZenneRixData.GetClientSettings().Sort.RecipientLazyLoadEnabled AndAlso
             grid.Rows.VisibleRowCount <= 1 AndAlso
             (grid.Width > 0 AndAlso grid.Height > 0)
    End Get
  End Property

  ''' <summary>
  ''' Draws the instruction text centered on a transparent bitmap the size of the grid; returns
  ''' Nothing for a zero-sized grid.
  ''' </summary>
  Private Function CreateLazyLoadMessage() As Image
    Dim grid As UltraGrid = RecipLocGrid
    If (grid.Width <= 0 OrElse grid.Height <= 0) Then
      Return Nothing
    End If
    Dim bmp As New System.Drawing.Bitmap(grid.Width, grid.Height)
    Using gr As Graphics = Graphics.FromImage(bmp)
      gr.Clear(Color.Transparent)
      gr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
      gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
      Dim text As String = "Input Search filters and then hit the 'Enter' key to do a Recipient/Location lookup."

      Dim fmt As New StringFormat()
      fmt.Alignment = StringAlignment.Center
      fmt.LineAlignment = StringAlignment.Center
      Using font As New Font("Calibri", 18.0!, FontStyle.Bold)
        Dim textColor As Color
        If ZenneRixUiHelper.UseTheme() Then
          textColor = Color.Black
        Else
          textColor = SystemColors.GrayText
        End If
        Using brush As New SolidBrush(textColor)
          Dim rectText As Rectangle = grid.ClientRectangle
          ' The top 26 pixels are excluded so the text centers below the header, e.g. a
          ' 300-pixel-high grid centers the text in the 274 pixels under it.
          Dim colHeaderHeight As Int32 = 26
          rectText = New Rectangle(rectText.X, rectText.Y + colHeaderHeight, rectText.Width, rectText.Height - colHeaderHeight)

          gr.DrawString(text, font, brush, rectText, fmt)
        End Using
      End Using

    End Using
    Return bmp
  End Function

  ''' <summary>
  ''' Shows or hides the instruction bitmap as the grid's stretched background; a new bitmap is
  ''' drawn when forced or when none is cached.
  ''' </summary>
  Private Sub UpdateLazyLoadMessage(bCreateNewImage As Boolean)
    Dim grid As UltraGrid = RecipLocGrid
    If (_bShowLazyLoadRecipMessage) Then
      Dim img As Image = Nothing
      If (_lazyLoadInstructionsImage Is Nothing OrElse bCreateNewImage) Then
        ' Generate a new image
        img = CreateLazyLoadMessage()

      Else
        img = _lazyLoadInstructionsImage
      End If
      grid.DisplayLayout.Appearance.ImageBackgroundStyle = Win.ImageBackgroundStyle.Stretched
      grid.DisplayLayout.Appearance.ImageBackgroundAlpha = Alpha.Opaque
      grid.DisplayLayout.Appearance.ImageBackground = img
      ' When a different bitmap was assigned, the old cached one is disposed and the new one is
      ' cached, so only one instruction bitmap is held.
      If (Not Object.ReferenceEquals(img, _lazyLoadInstructionsImage)) Then
        If (_lazyLoadInstructionsImage IsNot Nothing) Then
          _lazyLoadInstructionsImage.Dispose()
        End If
        _lazyLoadInstructionsImage = img
      End If
    Else
      ' Refresh runs only when an image was actually removed, avoiding a repaint when nothing
      ' changed.
      Dim bHadImage As Boolean = grid.DisplayLayout.Appearance.ImageBackground IsNot Nothing
      grid.DisplayLayout.Appearance.ImageBackground = Nothing
      If (bHadImage) Then
        grid.Refresh()
      End If

    End If
  End Sub

  ''' <summary>
  ''' A resized grid needs a bitmap of the new size, so the image is always redrawn when it is
  ''' showing.
  ''' </summary>
  Private Sub RecipLocGrid_Resize(sender As Object, e As EventArgs) Handles RecipLocGrid.Resize
    _bShowLazyLoadRecipMessage = ShouldShowLazyLoadMessage
    If (_bShowLazyLoadRecipMessage) Then
      UpdateLazyLoadMessage(bCreateNewImage:=True)
    End If
  End Sub

  ''' <summary>
  ''' Filtering changes the visible row count, which decides whether the instruction image is shown.
  ''' </summary>
  Private Sub RecipLocGrid_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles RecipLocGrid.AfterRowFilterChanged
    RefreshLazyLoadMessageView()
  End Sub

  ''' <summary>
  ''' Guards against reentry: focusing the grid inside the Enter handler can raise Enter again.
  ''' </summary>
  Private bEnteringTabControl As Boolean = False
  
  Private Sub UltraTabControl1_Enter(sender As Object, e As EventArgs) Handles UltraTabControl1.Enter
    If bEnteringTabControl Then
      Return
    End If
    bEnteringTabControl = True
    RecipLocGrid.Focus()
    ' If no data row is active, focus lands in the filter row so the user can start typing a
    ' search.
    If (RecipLocGrid.ActiveRow Is Nothing OrElse Not RecipLocGrid.ActiveRow.IsDataRow) Then
      SetFilterFocus()
    End If
    bEnteringTabControl = False
  End Sub

  Private Sub RecipLocGrid_AfterRowCancelUpdate(sender As Object, e As RowEventArgs) Handles RecipLocGrid.AfterRowCancelUpdate

  End Sub

End Class
