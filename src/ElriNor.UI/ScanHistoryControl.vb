' Shows the previously submitted asset records of the shared AssetManifest in a grid, and lets the
' user re-use, inspect or reprint them from a right-click menu. The constructor binds the grid to
' AssetManifest.Current.SubmittedAssetHistory, subscribes to ManifestSubmitted and builds the menu
' tools; the Disposed handler removes the subscription again. InitializeLayout fixes the column
' order and adds item/history var columns, and InitializeRow copies each record's var values into
' those columns. ManifestSubmitted reselects the records that were just submitted.
' BeforeToolDropdown rebuilds the alternate-label submenu, and ToolClick dispatches every menu
' action by tool key against the grid's selected or active rows.
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI
Imports Elvetix.Desktop.Core
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports Elvetix.Core.Vars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Labels
Imports GalnoRel

Public Class ScanHistoryControl

#Region "Private variables"
    ''' <summary>
    ''' Column keys removed from the column chooser at the end of InitializeLayout; keys the band
    ''' does not contain are skipped, and excluding a key only keeps it out of the chooser without
    ''' changing its Hidden setting.
    ''' </summary>
    Private ReadOnly ColumnsToExclude As String() = {"Properties", "SignatureData", _
      "ImageData", "Date", "CurrentDate", "CurrentDateLocal", "HistoryVars", "ItemVars", "ProfileID", "ID"}
    Private _scanHistoryGridContextMenu As PopupMenuTool
    Private _reUseSelectedEntryTool As ButtonTool
    Private _viewAssetDetailsTool As ButtonTool
    Private _printAsset As PopupMenuTool
    Private _printAssetWithAlternateLabel As PopupMenuTool
#End Region

    ''' <summary>
    ''' InitContextMenu must run before any MouseUp or toolbar event, because those handlers
    ''' dereference the tool fields it assigns.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Force the user set font to be used as default.
        Font = GlobalLibrary.UserFont
        ' Add any initialization after the InitializeComponent() call.
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(HistoryAssetGrid)
        ZenneRixUiHelper.ApplyControlTheme(Me.HistoryAssetGrid)
        ZenneRixUiHelper.ApplyCellUrlTheme(Me.HistoryAssetGrid)
        HistoryAssetGrid.DisplayLayout.NewBandLoadStyle = Infragistics.Win.UltraWinGrid.NewBandLoadStyle.Show
        HistoryAssetGrid.DataSource = AssetManifest.Current.SubmittedAssetHistory
        ' AssetManifest.Current is shared and can outlive this control, so the handler is removed
        ' in CleanupResources when the control is disposed; otherwise the manifest would keep
        ' calling into a disposed grid.
        AddHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
        InitContextMenu()
    End Sub

    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.ManifestSubmitted, AddressOf AssetManifest_ManifestSubmitted
    End Sub

    Private Sub ScanHistoryControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        CleanupResources()
    End Sub

#Region "AssetManifest Events"
    ''' <summary>
    ''' Selects in the grid every record of the previous manifest for the current mode and activates
    ''' the last one. The list is a new copy, so removing matches from it leaves the manifest's own
    ''' data unchanged. Example: previous manifest A, B, C; C becomes currentSelection, each
    ''' matching row is selected and its record removed from the copy, and the loop stops as soon as
    ''' all three are found. If nothing was submitted, the grid selection is left as it was.
    ''' </summary>
    Private Sub AssetManifest_ManifestSubmitted(ByVal sender As Object, ByVal e As EventArgs)
        Dim submitedList As New List(Of AssetRecord)(AssetManifest.Current.GetPreviousManifest(AssetManifest.Current.Mode))
        If submitedList.Count > 0 Then
            Dim currentSelection As AssetRecord = submitedList(submitedList.Count - 1)
            Me.HistoryAssetGrid.Selected.Rows.Clear()
            Dim row As UltraGridRow
            For Each row In HistoryAssetGrid.Rows
                Dim record As AssetRecord = DirectCast(row.ListObject, AssetRecord)
                ' Contains matches by the record type's Equals. The active row is chosen by
                ' reference identity below.
                If submitedList.Contains(record) Then
                    row.Selected = True
                    ' A row whose record is equal to currentSelection but is a different instance
                    ' is selected without being made active.
                    If Object.ReferenceEquals(currentSelection, record) Then
                        Me.HistoryAssetGrid.ActiveRow = row
                    End If
                    ' Remove takes out one equal item, so each match shrinks the search by one and
                    ' lets the loop stop early without scanning the remaining rows.
                    submitedList.Remove(record)
                    If submitedList.Count <= 0 Then
                        Exit For
                    End If
                End If
            Next
            ' The sort is re-applied only when exactly one column is sorted; multi-column sorts,
            ' which SortMulti allows, are left alone. Clearing and re-adding the column with the
            ' direction read from its indicator sorts the band again in that same direction.
            Dim scols = HistoryAssetGrid.DisplayLayout.Bands(0).SortedColumns
            If scols.Count = 1 Then
                ' Sort Indication might have been lost on us. Let's add it back in
                Dim column As UltraGridColumn = scols(0)
                Dim descending As Boolean = column.SortIndicator = SortIndicator.Descending
                scols.Clear()
                scols.Add(column, descending)
            End If
        End If

    End Sub

#End Region

#Region "Initialization"
    ''' <summary>
    ''' Tools must be registered in UltraToolbarsManager1.Tools before a menu can add them by key.
    ''' The menu shows Re-use, then Print in its own group, then View Details in a third group; the
    ''' alternate-label popup is a submenu of Print, whose segmented arrow keeps a click on Print
    ''' itself separate from opening that submenu.
    ''' </summary>
    Private Sub InitContextMenu()
        _scanHistoryGridContextMenu = New PopupMenuTool("ScanHistoryContextMenu")
        _reUseSelectedEntryTool = New ButtonTool("ReUseSelectedAsset")
        _reUseSelectedEntryTool.SharedProps.Caption = "Re-use Selected Entry"
        _printAsset = New PopupMenuTool("PrintAssets")
        _printAsset.SharedProps.Caption = "Print Selected Asset(s)"
        _printAsset.DropDownArrowStyle = DropDownArrowStyle.Segmented
        _printAssetWithAlternateLabel = New PopupMenuTool("PrintAssetsWithAltLabel")
        _printAssetWithAlternateLabel.SharedProps.Caption = "with Alternate Label"
        _printAssetWithAlternateLabel.DropDownArrowStyle = DropDownArrowStyle.Standard
        _viewAssetDetailsTool = New ButtonTool("ViewAssetDetails")
        _viewAssetDetailsTool.SharedProps.Caption = "View Details"

        _viewAssetDetailsTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ViewAssetDetails_Dark_Small, SharedResourceHelper.ViewAssetDetails_Dark_HighContrast_Small)

        UltraToolbarsManager1.Tools.AddRange(New ToolBase() {_scanHistoryGridContextMenu, _reUseSelectedEntryTool, _viewAssetDetailsTool, _printAsset, _printAssetWithAlternateLabel})
        _scanHistoryGridContextMenu.Tools.AddTool(_reUseSelectedEntryTool.Key)
        _scanHistoryGridContextMenu.Tools.AddTool(_printAsset.Key).InstanceProps.IsFirstInGroup = True
        _scanHistoryGridContextMenu.Tools.AddTool(_viewAssetDetailsTool.Key).InstanceProps.IsFirstInGroup = True
        _printAsset.Tools.AddTool(_printAssetWithAlternateLabel.Key)
    End Sub
#End Region

#Region "Grid Events"
    ''' <summary>
    ''' Keeps the active data row inside Selected.Rows, which is what the print and re-use actions
    ''' iterate.
    ''' </summary>
    Private Sub HistoryAssetGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistoryAssetGrid.AfterRowActivate
        If HistoryAssetGrid.ActiveRow IsNot Nothing AndAlso HistoryAssetGrid.ActiveRow.IsDataRow Then
            'Ensure that the row is selected
            HistoryAssetGrid.ActiveRow.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Shows only the root band and hides child bands from the chooser. AssetID, ExternalCarrier,
    ''' Status and DateLocal take positions 0 to 3, and enabled item vars and then history vars
    ''' continue from 4; for example two item vars and one history var take 4, 5 and 6.
    ''' OriginalAssetId and ParentID only get captions. Header clicks can sort by several columns,
    ''' and a cell click selects the whole row.
    ''' </summary>
    Private Sub HistoryAssetGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles HistoryAssetGrid.InitializeLayout
        If e.Layout.Bands.Count > 1 Then
            For i As Integer = 1 To e.Layout.Bands.Count - 1
                e.Layout.Bands(i).Hidden = True
                e.Layout.Bands(i).ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            Next
        End If
        Dim band As UltraGridBand = e.Layout.Bands(0)
        band.Hidden = False

        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Dim visiblePosition As Integer = 0

        Dim column As UltraGridColumn = Nothing

        column = band.Columns("AssetID")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.CharacterCasing = CharacterCasing.Upper
        ' The AssetID header text comes from the profile's configured asset name followed by " #".
        column.Header.Caption = ZenneRixData.GetProfileSettings().SpeedConsole.AssetName + " #"
        column.Header.VisiblePosition = visiblePosition
        column.Style = ColumnStyle.URL
        visiblePosition += 1

        column = band.Columns("ExternalCarrier")
        column.Hidden = False
        column.Width = 86
        column.Header.Caption = "Carrier"
        column.Header.VisiblePosition = visiblePosition
        visiblePosition += 1

        column = band.Columns("Status")
        column.Hidden = False
        column.Width = 100
        column.Header.Caption = "Status"
        column.Header.VisiblePosition = visiblePosition
        visiblePosition += 1

        column = band.Columns("DateLocal")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Width = 161
        column.Style = ColumnStyle.DateTime
        column.Header.Caption = "Date"
        column.Header.VisiblePosition = visiblePosition
        ' Adding DateLocal with descending set to True makes the grid sort newest first whenever
        ' the layout is initialized.
        band.SortedColumns.Clear()
        band.SortedColumns.Add(column, True)
        visiblePosition += 1

        column = band.Columns("OriginalAssetId")
        column.Header.Caption = "Original Asset ID"

        column = band.Columns("ParentID")
        column.Header.Caption = "Parent ID"

        ' An existing column with the var's name is reused, otherwise an unbound column is added.
        ' If reading the collection throws, the error box is shown and the remaining item vars are
        ' skipped, but the history var loop and the chooser exclusions still run.
        Try
            Dim itemVars As IntraVarDescriptionCollection = ZenneRixData.GetItemVars()
            For Each var As IntraVarDescription In itemVars
                If var.Enabled Then
                    If band.Columns.Exists(var.VarName) = False Then
                        column = band.Columns.Add(var.VarName)
                    Else
                        column = band.Columns(var.VarName)
                    End If
                    column.Header.VisiblePosition = visiblePosition
                    column.CellActivation = Activation.NoEdit
                    column.Header.Caption = var.Name
                    visiblePosition += 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error initializing the Recieve/Sort Grid", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        ' A var name present in both collections takes the position and caption of its history
        ' var, because this loop runs second.
        Try
            Dim historyVars As IntraVarDescriptionCollection = ZenneRixData.GetHistoryVars()
            For Each var As IntraVarDescription In historyVars
                If var.Enabled Then
                    If band.Columns.Exists(var.VarName) = False Then
                        column = band.Columns.Add(var.VarName)
                    Else
                        column = band.Columns(var.VarName)
                    End If
                    column.Header.VisiblePosition = visiblePosition
                    column.CellActivation = Activation.NoEdit
                    column.Header.Caption = var.Name
                    visiblePosition += 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error initializing the Recieve/Sort Grid", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        ' Runs last so that columns added above for vars are also covered when their keys appear
        ' in the list.
        For Each excludeColumn As String In ColumnsToExclude
            If band.Columns.Exists(excludeColumn) Then
                column = band.Columns(excludeColumn)
                column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the var columns for each row. Cell keys are "ItemVar" or "HistoryVar" plus the var's
    ''' ID, so an item var with ID 7 writes to "ItemVar7"; vars whose key has no matching cell are
    ''' skipped.
    ''' </summary>
    Private Sub HistoryAssetGrid_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles HistoryAssetGrid.InitializeRow
        Dim record As AssetRecord = DirectCast(e.Row.ListObject, AssetRecord)
        For Each var In record.ItemVars
            Dim cellName = "ItemVar" & var.ID.ToString
            If e.Row.Cells.Exists(cellName) Then
                e.Row.Cells(cellName).Value = var.Value
            End If
        Next
        For Each var In record.HistoryVars
            Dim cellName = "HistoryVar" & var.ID.ToString
            If e.Row.Cells.Exists(cellName) Then
                e.Row.Cells(cellName).Value = var.Value
            End If
        Next
        ' The carrier cell becomes a link only when a URL comes back for this carrier and asset;
        ' any lookup error leaves the cell as plain text and is ignored, so one bad row does not
        ' stop the grid from loading.
        Try
            Dim carrierurl = ZenneRixData.GetCarrierUrl(record.ExternalCarrier, record.AssetID)
            If (Not String.IsNullOrEmpty(carrierurl)) Then
                e.Row.Cells("ExternalCarrier").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.URL
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' On right-click, a data row under the pointer that is neither active nor selected replaces
    ''' the current selection; a row that is already selected keeps the multi-selection and becomes
    ''' active. The menu opens only when at least one row is selected, and View Details and Re-use
    ''' are enabled only while there is an active row.
    ''' </summary>
    Private Sub HistoryAssetGrid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles HistoryAssetGrid.MouseUp
        Dim grid As UltraGrid = DirectCast(sender, UltraGrid)
        If e.Button = MouseButtons.Right Then
            Dim lastEnteredRow = UltraGridHelper.GetLastEnteredRow(grid)
            If lastEnteredRow IsNot Nothing AndAlso lastEnteredRow.IsDataRow Then
                If lastEnteredRow.IsActiveRow = False AndAlso Not lastEnteredRow.Selected Then
                    grid.Selected.Rows.Clear()
                    grid.Refresh()
                End If
                grid.ActiveRow = lastEnteredRow
                lastEnteredRow.Selected = True
            End If
            If (grid.Selected.Rows.Count > 0) Then
                If grid.ActiveRow IsNot Nothing Then
                    _viewAssetDetailsTool.SharedProps.Enabled = True
                    _reUseSelectedEntryTool.SharedProps.Enabled = True
                Else
                    _viewAssetDetailsTool.SharedProps.Enabled = False
                    _reUseSelectedEntryTool.SharedProps.Enabled = False
                End If
                ' Closing first means a menu that is already open reopens at the new pointer
                ' position.
                _scanHistoryGridContextMenu.ClosePopup()
                _scanHistoryGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Handles left clicks on link cells only: the AssetID link opens the details dialog, and the
    ''' ExternalCarrier link repeats the URL lookup and opens that URL with Process.Start. In both
    ''' cases the record is read from the grid's active row, not from the clicked cell's row.
    ''' </summary>
    Private Sub HistoryAssetGrid_ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs) Handles HistoryAssetGrid.ClickCell
        If Control.MouseButtons = MouseButtons.Left Then
            Dim cell As UltraGridCell = UltraGridHelper.GetClickedLinkCell(DirectCast(sender, UltraGrid))
            If cell IsNot Nothing Then
                If String.Equals(cell.Column.Key, "AssetID", StringComparison.OrdinalIgnoreCase) Then
                    Dim record As AssetRecord = DirectCast(HistoryAssetGrid.ActiveRow.ListObject, AssetRecord)
                    IntraRuntimeHelper.ShowAssetDetailsDialog(Me, record.AssetID, record.AhId)
                ElseIf (String.Equals(cell.Column.Key, "ExternalCarrier", StringComparison.OrdinalIgnoreCase)) Then
                    Dim record As AssetRecord = DirectCast(HistoryAssetGrid.ActiveRow.ListObject, AssetRecord)
                    Dim carrierurl = ZenneRixData.GetCarrierUrl(record.ExternalCarrier, record.AssetID)
                    If (Not String.IsNullOrEmpty(carrierurl)) Then
                        Process.Start(carrierurl)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the alternate-label submenu every time it opens, from the current GetLabelNames
    ''' table. Old label tools are removed from the manager, walking backward through the menu, so
    ''' the same "Label.&lt;id&gt;" keys can be registered again. A label with ID 12 becomes key
    ''' "Label.12", its caption is the label name, and its Tag holds 12 for ToolClick to read back.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolDropdown(ByVal sender As Object, ByVal e As BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        If e.Tool.Key = _printAssetWithAlternateLabel.Key Then
            ' if it's the asset with alternate label tool, repopulate that list every time in case they've changed the
            ' possible labels (in configuration)
            Dim i As Integer
            For i = _printAssetWithAlternateLabel.Tools.Count - 1 To 0 Step -1
                UltraToolbarsManager1.Tools.Remove(_printAssetWithAlternateLabel.Tools(i))
            Next
            _printAssetWithAlternateLabel.Tools.Clear()

            Dim labeisnames As DataTable = ZenneRixData.GetLabelNames()

            For Each labelRow As DataRow In labeisnames.Rows
                Dim labelName As String = Convert.ToString(labelRow("Label_Name"))
                Dim labelID As Integer = Convert.ToInt32(labelRow("Label_ID"))

                Dim labelTool As StateButtonTool = New StateButtonTool("Label." & labelID.ToString)
                labelTool.SharedProps.Caption = labelName
                labelTool.SharedProps.Tag = labelID
                UltraToolbarsManager1.Tools.Add(labelTool)
                _printAssetWithAlternateLabel.Tools.AddTool(labelTool.Key)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Dispatches menu clicks by key. The last branch matches any tool whose owner is the
    ''' alternate-label popup, so it handles every generated label tool.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim key As String = e.Tool.Key
        If key = _reUseSelectedEntryTool.Key Then
            Dim row As UltraGridRow
            For Each row In HistoryAssetGrid.Selected.Rows
                If (row.IsDataRow) Then
                    Dim record As AssetRecord = DirectCast(row.ListObject, AssetRecord)
                    ' AddAsset takes no argument, so the selected record's original ID is placed
                    ' on the manifest before each call; every selected data row is added in turn.
                    AssetManifest.Current.AssetId = record.OriginalAssetId
                    AssetManifest.Current.AddAsset()
                End If
            Next
        ElseIf (key = _viewAssetDetailsTool.Key) Then
            ' Acts on the active row only, even when several rows are selected.
            Dim record As AssetRecord = DirectCast(HistoryAssetGrid.ActiveRow.ListObject, AssetRecord)
            IntraRuntimeHelper.ShowAssetDetailsDialog(Me, record.AssetID, record.AhId)
        ElseIf key = _printAsset.Key Then
            Try
                Dim alternateLabelid As Integer?
                Dim row As UltraGridRow
                For Each row In HistoryAssetGrid.Selected.Rows
                    If (row.IsDataRow) Then
                        Dim record As AssetRecord = DirectCast(row.ListObject, AssetRecord)
                        Dim defaultPrinter As String = Nothing
                        Dim origin As String = record.ProcessType
                        ' Reset on each row so a label chosen for the previous record never
                        ' carries over to one whose origin matches no branch.
                        alternateLabelid = Nothing
                        If origin = CType(DesktopClientProcessType.Label, ScreenMode).ToString Then
                            alternateLabelid = ZenneRixData.GetClientSettings().Receive.LabelId
                            defaultPrinter = ZenneRixData.GetClientSettings().Receive.LabelPrinter
                        ElseIf origin = CType(DesktopClientProcessType.Sort, ScreenMode).ToString Then
                            alternateLabelid = ZenneRixData.GetClientSettings().Sort.LabelId
                            defaultPrinter = ZenneRixData.GetClientSettings().Sort.LabelPrinter
                        ElseIf origin = CType(DesktopClientProcessType.Inventory, ScreenMode).ToString Then
                            alternateLabelid = ZenneRixData.GetClientSettings().ToDo.LabelId
                            defaultPrinter = ZenneRixData.GetClientSettings().ToDo.LabelPrinter
                        End If

                        ' The printer name and copy count are set on the shared LabelPrinter
                        ' before the label is loaded and printed for this record.
                        If (alternateLabelid) IsNot Nothing Then
                            LabelPrinter.PrinterName = defaultPrinter
                            LabelPrinter.NumCopies = 1
                            LabelPrinter.LoadLabel(alternateLabelid.Value)
                            LabelPrinter.PrintLabel(LabelPrinter.GetAssetLabelValues(record, 1, 1))
                        End If
                    End If
                Next
            Catch ex As Exception
                LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to print an asset label.")
            End Try
        ElseIf DirectCast(e.Tool.Owner, ToolBase).Key = _printAssetWithAlternateLabel.Key Then
            Dim labelId As Integer = Convert.ToInt32(e.Tool.SharedProps.Tag)
            Dim defaultPrinter As String = Nothing
            Using dlg As New PrinterSelectionDialog()
                dlg.StartPosition = FormStartPosition.CenterParent
                ZenneRixUiHelper.ApplyControlTheme(dlg)

                ' The suggested printer follows the manifest's current mode, not each record's
                ' origin; when no printer is configured, the dialog opens with its own default.
                Select Case (AssetManifest.Current.Mode)
                    Case DesktopClientProcessType.Label
                        defaultPrinter = ZenneRixData.GetClientSettings().Receive.LabelPrinter
                    Case DesktopClientProcessType.Sort
                        defaultPrinter = ZenneRixData.GetClientSettings().Sort.LabelPrinter
                    Case (DesktopClientProcessType.Inventory)
                        defaultPrinter = ZenneRixData.GetClientSettings().ToDo.LabelPrinter
                End Select

                If Not String.IsNullOrEmpty(defaultPrinter) Then
                    dlg.PrinterName = defaultPrinter
                End If
                ' Cancelling the dialog prints nothing. On OK the chosen label is loaded once, and
                ' every selected data row is then printed with it on the chosen printer.
                If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    LabelPrinter.PrinterName = dlg.PrinterName
                    LabelPrinter.NumCopies = 1
                    LabelPrinter.LoadLabel(labelId)
                    For Each selectedRow As UltraGridRow In HistoryAssetGrid.Selected.Rows
                        If selectedRow.IsDataRow Then
                            LabelPrinter.PrintLabel(LabelPrinter.GetAssetLabelValues(DirectCast(selectedRow.ListObject, AssetRecord), 1, 1))
                        End If
                    Next
                End If
            End Using
        End If
    End Sub
#End Region

End Class
