' Manages two grids: one lists saved search records fetched by ZenneRixData.GetSavedSearches, the
' other lists the recent searches in SearchHistory.Instance. Each grid can open a search, run it,
' or delete rows, through a right-click menu and by double-click; the saved grid also has a
' per-row delete button, and a recent search can be saved under a name. Every open and run action
' loads the row's Criteria into the SearchDialog property, so that property must be set before any
' of these actions is used. The constructor builds the value lists and menus before binding the
' grids, and InitializeLayout then adds the Type and Delete columns that InitializeRow fills.
Imports Elvetix.Core.Win.UI
Imports Intra.DesktopClient.Resources
Imports Elvetix.Labels.Core
Imports Intra.Resources.Core
Imports Elvetix.Desktop.Core
Imports Elvetix.Desktop.WebClient
Imports Elvetix.Labels.WinForms.Designer
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Search
Imports Infragistics.Win.UltraWinGrid
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports Elvetix.Core.Win.UI.ThemeIcons
Imports Elvetix.Core.Win.UI.FontIcons

Public Class SavedSearchesControl

    ''' <summary>
    ''' Keys of the unbound columns that the InitializeLayout handlers add and that InitializeRow
    ''' and ClickCellButton look up.
    ''' </summary>
    Private Const COL_SS_TYPE As String = "Type"
    Private Const COL_DELETE As String = "Delete"

    ''' <summary>
    ''' Each grid's Type column gets its own ValueList instance; the second list is a clone of the
    ''' first and holds the same three items.
    ''' </summary>
    Private vlSearchType As Infragistics.Win.ValueList
    Private vlSearchType2 As Infragistics.Win.ValueList
    Private searchHistoryGridContextMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private savedSearchGridContextMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Private _SearchDialog As SearchDialog2
    ''' <summary>
    ''' The tool fields are kept so that the shared ToolClick handler can match the clicked key
    ''' against each tool.
    ''' </summary>
    Private runRecentSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private openRecentSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private deleteRecentSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private saveRecentSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool

    Private runSavedSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private openSavedSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool
    Private deleteSavedSearchTool As Infragistics.Win.UltraWinToolbars.ButtonTool

    ''' <summary>
    ''' Set after the first history-grid layout, so that the initial sort indicator on the date
    ''' column is applied only once.
    ''' </summary>
    Private _bSerachHistoryInitialized As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ZenneRixUiHelper.ApplyControlTheme(savedSearchesGrid)
        ZenneRixUiHelper.ApplyControlTheme(searchHistoryGrid)
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(Me.savedSearchesGrid)
        Me.savedSearchesGrid.DisplayLayout.NewBandLoadStyle = Infragistics.Win.UltraWinGrid.NewBandLoadStyle.Rebuild
        savedSearchesGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ZenneRixUiHelper.SetupGridSharedDisplayLayout(Me.searchHistoryGrid)
        Me.searchHistoryGrid.DisplayLayout.NewBandLoadStyle = Infragistics.Win.UltraWinGrid.NewBandLoadStyle.Rebuild
        searchHistoryGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' Maps each SearchType value to localized text, so that a Type cell holding
        ' SearchType._Advanced shows the "advanced" resource string and not the raw value.
        vlSearchType = New Infragistics.Win.ValueList()
        vlSearchType.ValueListItems.Add(SearchType._Basic, ResourceValuesContext.Instance.GetString("basic"))
        vlSearchType.ValueListItems.Add(SearchType._General, ResourceValuesContext.Instance.GetString("general"))
        vlSearchType.ValueListItems.Add(SearchType._Advanced, ResourceValuesContext.Instance.GetString("advanced"))

        vlSearchType2 = vlSearchType.Clone

        ' The menus and value lists are built before the data sources are assigned, because
        ' binding a grid raises InitializeLayout, which uses vlSearchType and vlSearchType2.
        InitMenus()

        savedSearchesGrid.DataSource() = ZenneRixData.GetSavedSearches
        searchHistoryGrid.DataSource() = SearchHistory.Instance

        ' Init the controls with localised resource strings
        InitResourceStrings()
    End Sub

    ''' <summary>
    ''' Read by every open and run action without a null check, so the owner must assign it before
    ''' the user can use the grids.
    ''' </summary>
    Public Property SearchDialog() As SearchDialog2
        Get
            Return _SearchDialog
        End Get
        Set(value As SearchDialog2)
            _SearchDialog = value
        End Set
    End Property

    Private Sub InitResourceStrings()

        savedSearchesGrid.Text = ResourceValuesContext.Instance.GetString("saved_searches")
        searchHistoryGrid.Text = ResourceValuesContext.Instance.GetString("recent_searches")
        btnClearHistory.Text = ResourceValuesContext.Instance.GetString("clear")
        UltraFormattedLinkLabel1.Value = ResourceValuesContext.Instance.GetString("msg_saved_search_info") '"This screen allows you to manage both your saved searches and search history."

    End Sub

    Private Sub InitMenus()

        'search history grid context menu and tools
        searchHistoryGridContextMenu = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SearchHistoryContextMenu")

        ' The tool keys must be unique across the toolbars manager, because ToolClick tells the
        ' two menus apart by key alone.
        runRecentSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RunSearchHistory")
        runRecentSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("run")
        runRecentSearchTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Run_Small

        openRecentSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenSearchHistory")
        openRecentSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("open")
        openRecentSearchTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.FolderOpen_Dark_16x16

        saveRecentSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveRecentSearch")
        saveRecentSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("save")
        saveRecentSearchTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Save_Small

        deleteRecentSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteSearchHistory")
        deleteRecentSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete")
        ' The delete icon is drawn from the font-icon glyph at 16x16 in DeleteItemColor, and the
        ' same glyph is used for the grid's Delete column button.
        deleteRecentSearchTool.SharedProps.AppearancesSmall.Appearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, DeleteItemColor, Color.Transparent)

        ' The tools are registered with the manager first, because the popup's AddTool calls below
        ' refer to them by key in the manager's Tools collection.
        UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {searchHistoryGridContextMenu, _
                                                  runRecentSearchTool,
                                                  openRecentSearchTool,
                                                  saveRecentSearchTool,
                                                  deleteRecentSearchTool
                                                  })

        searchHistoryGridContextMenu.Tools.AddTool(runRecentSearchTool.Key)
        searchHistoryGridContextMenu.Tools.AddTool(openRecentSearchTool.Key)
        searchHistoryGridContextMenu.Tools.AddTool(saveRecentSearchTool.Key)
        ' IsFirstInGroup starts a new group at Delete, so the menu draws a separator between it
        ' and the run, open and save items.
        searchHistoryGridContextMenu.Tools.AddTool(deleteRecentSearchTool.Key).InstanceProps.IsFirstInGroup = True


        'saved search grid context menu and tools
        savedSearchGridContextMenu = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SavedSearchGridContextMenu")

        runSavedSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RunSavedSearch")
        runSavedSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("run")
        runSavedSearchTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Run_Small

        openSavedSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenSavedSearch")
        openSavedSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("open")
        openSavedSearchTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.FolderOpen_Dark_16x16

        deleteSavedSearchTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteSavedSearch")
        deleteSavedSearchTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete")
        deleteSavedSearchTool.SharedProps.AppearancesSmall.Appearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, DeleteItemColor, Color.Transparent)

        UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {savedSearchGridContextMenu, _
                                                  runSavedSearchTool,
                                                  openSavedSearchTool,
                                                  deleteSavedSearchTool
                                                  })

        savedSearchGridContextMenu.Tools.AddTool(runSavedSearchTool.Key)
        savedSearchGridContextMenu.Tools.AddTool(openSavedSearchTool.Key)
        savedSearchGridContextMenu.Tools.AddTool(deleteSavedSearchTool.Key).InstanceProps.IsFirstInGroup = True

    End Sub

    Private Sub savedSearchesGrid_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
                                                                                    Handles savedSearchesGrid.ClickCellButton
        ' Only the Delete button column triggers this handler's work; the record is removed on the
        ' server at once, and any exception is shown to the user instead of being thrown.
        If e.Cell.Column.Key.Equals(COL_DELETE) Then
            Dim searchRec As SearchCriteriaRecord = e.Cell.Row.ListObject

            ' The count of 1 and a Nothing plural text ask the helper for a single-item prompt
            ' that names the search.
            If MessageBoxHelper.ShowDeleteMessage(Me, 1, "saved search: '" & searchRec.Name & "'", Nothing) = True Then
                Try
                    ZenneRixData.DeleteSavedSearch(searchRec)
                Catch ex As Exception
                    LoggingHandler.DisplayAndHandleError(ex, "An error occurred while trying to delete the saved search: '" & searchRec.Name & "'")
                End Try
            End If
        End If
    End Sub

    Private Sub savedSearchesGrid_BeforeRowsDeleted(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) _
                                                                                    Handles savedSearchesGrid.BeforeRowsDeleted

        ' Turns off the grid's built-in prompt so that only this dialog is shown; the prompt text
        ' names the first row being deleted. A delete asked without a prompt (the context menu's
        ' Delete, which has already asked) shows none.
        If e.DisplayPromptMsg Then
            e.DisplayPromptMsg = False
            Dim searchRec As SearchCriteriaRecord = e.Rows(0).ListObject
            e.Cancel = Not MessageBoxHelper.ShowDeleteMessage(Me, e.Rows.Length, "saved search: '" & searchRec.Name & "'", "saved searches")
        End If
        ' The server delete also takes the records out of the bound list, so the grid removes none itself.
        If Not e.Cancel Then ZenneRixData.DeleteSavedSearches(e.Rows.Select(Function(r) CType(r.ListObject, SearchCriteriaRecord)).ToArray()) : e.Cancel = True
    End Sub

    ''' <summary>
    ''' NewBandLoadStyle.Rebuild lets this handler run again when the grid is rebound, so the
    ''' unbound columns are added only when they do not exist, while positions are reset on every
    ''' run.
    ''' </summary>
    Private Sub savedSearchesGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
                                                                                                      Handles savedSearchesGrid.InitializeLayout
        Dim colIndex = 0
        Dim band As UltraGridBand = e.Layout.Bands(0)
        Dim col As UltraGridColumn = Nothing

        ' SortMulti lets header clicks build a sort over several columns.
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

        col = band.Columns("Name")
        col.Hidden = False
        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("Name")
        col.Header.VisiblePosition = colIndex
        colIndex += 1

        If Not band.Columns.Exists(COL_SS_TYPE) Then
            col = band.Columns.Add(COL_SS_TYPE)
            col.Hidden = False
            col.Header.Caption = ResourceValuesContext.Instance.GetString("type")
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            col.ValueList = vlSearchType
            ' MinWidth and MaxWidth are set equal to Width, which fixes the column at 70 pixels so
            ' that ResizeAllColumns auto-fit does not stretch or shrink it.
            col.Width = 70
            col.MinWidth = col.Width
            col.MaxWidth = col.Width
        End If
        ' The column is looked up again after the Exists check, because on a rebuild the Add
        ' branch is skipped and col would still point to Name.
        col = band.Columns(COL_SS_TYPE)

        col.Header.VisiblePosition = colIndex
        colIndex += 1

        If Not band.Columns.Exists(COL_DELETE) Then
            col = band.Columns.Add(COL_DELETE)
            col.Hidden = False
            ' Button style with ButtonDisplayStyle.Always shows the delete button in every row,
            ' not only in the active cell, and ClickCellButton handles its click.
            col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            col.CellButtonAppearance.Image = IconFontHelper.CreateImage2("{fal-times}", 16, 16, DeleteItemColor, Color.Transparent)
            col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            col.CellButtonAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
            col.Width = 24
            col.MinWidth = col.Width
            col.MaxWidth = col.Width
        End If
        col = band.Columns(COL_DELETE)

        col.Header.VisiblePosition = colIndex
        colIndex += 1

    End Sub

    ''' <summary>
    ''' The Type column is unbound, so each row's value is copied from its record's Criteria.Type
    ''' and then shown through vlSearchType's display text.
    ''' </summary>
    Private Sub savedSearchesGrid_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles savedSearchesGrid.InitializeRow

        Dim searchRec As SearchCriteriaRecord = e.Row.ListObject

        e.Row.Cells(COL_SS_TYPE).Value = searchRec.Criteria.Type
    End Sub

    ''' <summary>
    ''' A double-click only loads the criteria into the dialog; the Run menu item is the action that
    ''' also performs the search.
    ''' </summary>
    Private Sub searchHistoryGrid_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles searchHistoryGrid.DoubleClickRow
        OpenCurrentRecentSearch()
    End Sub
    Private Sub searchHistoryGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles searchHistoryGrid.InitializeLayout
        Dim colIndex = 0
        Dim band As UltraGridBand = e.Layout.Bands(0)
        Dim col As UltraGridColumn = Nothing

        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        ' History rows are selected one at a time, and a cell click selects the whole row, so the
        ' menu actions work on a single row.
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

        col = band.Columns("Name")
        col.Hidden = False
        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        col.Header.Caption = ResourceValuesContext.Instance.GetString("Name")
        col.Header.VisiblePosition = colIndex
        colIndex += 1

        If Not band.Columns.Exists(COL_SS_TYPE) Then
            col = band.Columns.Add(COL_SS_TYPE)
            col.Hidden = False
            col.Header.Caption = ResourceValuesContext.Instance.GetString("type")
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            col.ValueList = vlSearchType2
            col.Width = 70
            col.MinWidth = col.Width
            col.MaxWidth = col.Width
        End If

        col.Header.VisiblePosition = colIndex
        colIndex += 1

        Dim dateCol = band.Columns("RanDateTime")
        col = dateCol
        col.Hidden = False
        col.Width = 100
        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ' The format is the current culture's long time pattern; under en-US a RanDateTime of
        ' 14:05:09 shows as "2:05:09 PM".
        col.Format = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern
        col.Header.Caption = ResourceValuesContext.Instance.GetString("date")
        col.Header.VisiblePosition = colIndex
        ' Later layout rebuilds skip this step, so a sort the user has chosen since then is kept.
        If Not _bSerachHistoryInitialized Then
            dateCol.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
            _bSerachHistoryInitialized = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the unbound Type column from the recent search's criteria, in the same way as the
    ''' saved grid.
    ''' </summary>
    Private Sub searchHistoryGrid_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles searchHistoryGrid.InitializeRow

        Dim searchHistory As RecentSearch = e.Row.ListObject

        e.Row.Cells(COL_SS_TYPE).Value = searchHistory.Criteria.Type

    End Sub

    Private Sub searchHistoryGrid_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles searchHistoryGrid.MouseUp
        Dim grid As UltraGrid = sender

        ' The menu opens only when the right-click lands on a grid cell; a click on empty space or
        ' a header shows nothing.
        If e.Button = MouseButtons.Right AndAlso UltraGridHelper.GetLastEnteredCell(grid) IsNot Nothing Then

            Dim row As UltraGridRow = UltraGridHelper.GetLastEnteredRow(grid)

            If row IsNot Nothing AndAlso row.IsDataRow Then
                ' A right-click on a row that is outside the current selection makes it the only
                ' selected row; a right-click inside an existing selection keeps every selected
                ' row, so a delete acts on all of them.
                If Not row.IsActiveRow AndAlso Not row.Selected Then
                    grid.Selected.Rows.Clear()
                    grid.Refresh()
                End If

                grid.ActiveRow = row
                row.Selected = True
            End If

            ' Any open instance of the popup is closed first, and it is then shown at the pointer,
            ' converted from grid coordinates to screen coordinates.
            searchHistoryGridContextMenu.ClosePopup()
            searchHistoryGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)

        End If


    End Sub

    Private Sub savedSearchesGrid_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles savedSearchesGrid.MouseUp
        Dim grid As UltraGrid = sender

        ' Same selection rules as the history grid; since this grid does not restrict selection to
        ' one row, a multi-row selection can reach the Delete menu item.
        If e.Button = MouseButtons.Right AndAlso UltraGridHelper.GetLastEnteredCell(grid) IsNot Nothing Then

            Dim row As UltraGridRow = UltraGridHelper.GetLastEnteredRow(grid)

            If row IsNot Nothing AndAlso row.IsDataRow Then
                If Not row.IsActiveRow AndAlso Not row.Selected Then
                    grid.Selected.Rows.Clear()
                    grid.Refresh()
                End If

                grid.ActiveRow = row
                row.Selected = True
            End If

            savedSearchGridContextMenu.ClosePopup()
            savedSearchGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)

        End If

    End Sub

    Private Sub savedSearchesGrid_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles savedSearchesGrid.DoubleClickRow
        OpenCurrentSavedSearch()
    End Sub

    ''' <summary>
    ''' A single handler serves both context menus and dispatches on the clicked tool's key.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim key = e.Tool.Key

        If key = runRecentSearchTool.Key Then
            If searchHistoryGrid.ActiveRow IsNot Nothing Then
                OpenCurrentRecentSearch()
                ' Queued window messages are handled between loading the criteria and starting the
                ' search.
                Application.DoEvents()
                SearchDialog.PerformSearch()
            End If
        ElseIf key = deleteRecentSearchTool.Key Then
            DeleteSelectedSearchHistory()
        ElseIf key = openRecentSearchTool.Key Then
            OpenCurrentRecentSearch()
        ElseIf key = saveRecentSearchTool.Key Then
            SaveCurrentRecentSearch()

        ElseIf key = runSavedSearchTool.Key Then
            If savedSearchesGrid.ActiveRow IsNot Nothing Then
                OpenCurrentSavedSearch()
                Application.DoEvents()
                SearchDialog.PerformSearch()
            End If
        ElseIf key = deleteSavedSearchTool.Key Then
            DeleteSelectedSavedSearches()
        ElseIf key = openSavedSearchTool.Key Then
            OpenCurrentSavedSearch()
        End If

    End Sub

    Private Sub DeleteSelectedSearchHistory()
        ' After the user confirms, the grid deletes the rows without its own prompt; this grid has
        ' no BeforeRowsDeleted handler, so the rows leave the bound SearchHistory list through the
        ' grid.
        If MessageBoxHelper.ShowDeleteMessage(Me, searchHistoryGrid.Selected.Rows.Count, "Recent Search", "Recent Searches") = True Then
            searchHistoryGrid.DeleteSelectedRows(False)
        End If
    End Sub
    ' opens the query stored in the recent search record
    Private Sub OpenCurrentRecentSearch()

        If searchHistoryGrid.ActiveRow IsNot Nothing Then
            Dim searchcrit As RecentSearch = searchHistoryGrid.ActiveRow.ListObject

            ' Only the stored Criteria is passed on; the record's name and run time are not used.
            SearchDialog.OpenSearchCriteria(searchcrit.Criteria)
        End If

    End Sub

    ''' <summary>
    ''' Saves a copy of the recent search's criteria through the save dialog, offering the record's
    ''' current name as the default.
    ''' </summary>
    Private Sub SaveCurrentRecentSearch()
        If searchHistoryGrid.ActiveRow IsNot Nothing Then

            Dim searchRec As DataModels.RecentSearch = searchHistoryGrid.ActiveRow.ListObject

            Dim searchName = searchRec.Name

            ' The name is written back to the history record only when the dialog returns True, so
            ' a cancelled save leaves the row as it was.
            If (IntraRuntimeHelper.ShowSaveSearchDialog(Me, searchRec.Criteria, searchName)) Then
                searchRec.Name = searchName
            End If


        End If
    End Sub

    Private Sub DeleteSelectedSavedSearches()
        ' Passing False to DeleteSelectedRows makes BeforeRowsDeleted see DisplayPromptMsg as
        ' False, so the user is not asked a second time and the handler goes straight to the
        ' server delete.
        If MessageBoxHelper.ShowDeleteMessage(Me, savedSearchesGrid.Selected.Rows.Count, "Saved Search", "Saved Searches") = True Then
            savedSearchesGrid.DeleteSelectedRows(False)
        End If
    End Sub
    ' opens the query stored in the saved search record
    Private Sub OpenCurrentSavedSearch()

        ' Without an active row nothing happens, so a double-click on a header or an empty grid
        ' area opens nothing.
        If savedSearchesGrid.ActiveRow IsNot Nothing Then
            Dim searchcrit As SearchCriteriaRecord = savedSearchesGrid.ActiveRow.ListObject

            SearchDialog.OpenSearchCriteria(searchcrit.Criteria)
        End If

    End Sub

End Class
