' Shows the saved screen layouts from a DataSet supplied by ZenneRixData, grouped by screen. Users
' can import, export, copy and delete layouts, pick one default layout per screen, and save or
' revert their edits. The constructor builds the ribbon and context-menu tools, then AssignData
' binds the data and hooks the table events, so that any edit calls OnDataChanged and enables Save
' and Revert. The active grid row decides which tools are enabled, the preview image and the
' properties label. Default layouts are held in client settings as layout IDs, not in the DataSet.
' Saving remaps those IDs to newly assigned ones, and reverting or deleting clears any default
' whose layout no longer exists.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core
Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports ElriNor.CSharp
Imports Elvetix.Core.Configuration

Public Class ManageScreenLayoutsDialog
#Region "Form"

	''' <summary>
	''' Bound data for the grid. Tables(0) holds the layout rows with Layout_ID, Layout_Name,
	''' Layout_Description and Layout_Screen columns. It is replaced by AssignData after each
	''' successful save, and HasChanges, HasErrors and RejectChanges all work on it.
	''' </summary>
	Private _dsLayouts As DataSet = Nothing

	''' <summary>
	''' Tools created in InitToolbars and registered with screenLayoutsToolbarsManager. The ribbon
	''' groups and the context menu refer to them by Key, and screenLayoutsToolbarsManager_ToolClick
	''' tells them apart by Key.
	''' </summary>
	Private layoutsGridContextMenu As PopupMenuTool
	Private _importLayout As ButtonTool
	Private _exportLayouts As ButtonTool
	Private _deleteLayout As ButtonTool
	Private _copyLayoutTool As PopupMenuTool
	Private _setAsDefaultLayoutTool As ButtonTool
	''' <summary>
	''' The three copy-to buttons are children of the _copyLayoutTool drop-down, one for each screen
	''' that has its own layouts.
	''' </summary>
	Private _copyToReceiveUpdate As ButtonTool
	Private _copyToSortTool As ButtonTool
	Private _copyToToDoTool As ButtonTool
	Private _toggleDefaultLayout As ButtonTool

	''' <summary>
	''' InitToolbars runs before AssignData, so the tool fields already exist if binding activates a
	''' row and UpdateToolsView is reached through AfterRowActivate.
	''' </summary>
	Public Sub New()
		MyBase.new()

		InitializeComponent()
		Icon = Elvetix.Core.Win.UI.SharedResourceHelper.Icons.ManageScreenLayouts

		screenLayoutsToolbarsManager.Ribbon.FileMenuButtonCaption = "FILE"

		ZenneRixUiHelper.ApplyControlTheme(layoutsGrid)
		ZenneRixUiHelper.SetupGridSharedDisplayLayout(layoutsGrid)

		' Save and Revert come from the designer and are looked up by key. They start disabled,
		' and SetToolsEnabled always switches them together.
		Dim btnSave As ButtonTool = DirectCast(screenLayoutsToolbarsManager.Tools.Item("Save"), ButtonTool)
		btnSave.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Save_Small
		btnSave.SharedProps.Enabled = False

		Dim btnUndo As ButtonTool = DirectCast(screenLayoutsToolbarsManager.Tools.Item("Revert"), ButtonTool)
		btnUndo.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Revert_Small
		btnUndo.SharedProps.Enabled = False

		' The preview stays hidden until a data row with an image becomes active (see
		' RefreshScreenLayoutImage).
		pbLayoutPreview.ScaleImage = Infragistics.Win.ScaleImage.Always

		InitToolbars()

		pbLayoutPreview.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		pbLayoutPreview.Visible = False

		AssignData()

		InitResourceStrings()
	End Sub

	''' <summary>
	''' Replaces the designer captions with localized strings from the resource context.
	''' </summary>
	Private Sub InitResourceStrings()
		screenLayoutsToolbarsManager.Ribbon.Tabs("home").Caption = ResourceValuesContext.Instance.GetString("home")
		screenLayoutsToolbarsManager.Tools("Save").SharedProps.Caption = ResourceValuesContext.Instance.GetString("save")
		screenLayoutsToolbarsManager.Tools("Revert").SharedProps.Caption = ResourceValuesContext.Instance.GetString("revert")
		layoutsGrid.Text = ResourceValuesContext.Instance.GetString("screen_layouts")
		gbPreviewImage.Text = ResourceValuesContext.Instance.GetString("preview")
		Me.Text = ResourceValuesContext.Instance.GetString("manage_screen_layouts")
	End Sub

	''' <summary>
	''' Save and Revert share one enabled state because both only make sense while the DataSet has
	''' pending changes.
	''' </summary>
	Private Sub SetToolsEnabled(bEnabled As Boolean)
		DirectCast(screenLayoutsToolbarsManager.Tools("Save"), ButtonTool).SharedProps.Enabled = bEnabled
		DirectCast(screenLayoutsToolbarsManager.Tools("Revert"), ButtonTool).SharedProps.Enabled = bEnabled
	End Sub

	''' <summary>
	''' Recomputes the Save/Revert state from the real DataSet. It is used after revert or delete,
	''' where pending changes may have disappeared, unlike OnDataChanged, which only ever enables.
	''' </summary>
	Private Sub UpdateDataToolsView()
		SetToolsEnabled(HasChanges())
	End Sub

	''' <summary>
	''' Empties the helper's cache of preview images built from layout rows.
	''' </summary>
	Private Sub CleanupResources()
		ManageScreenLayoutsHelper.ClearCachedLayoutImages()
	End Sub

	''' <summary>
	''' Adds four ribbon groups to the home tab and creates the tools. Each tool is added to
	''' screenLayoutsToolbarsManager.Tools before any group or menu refers to it by key: the import
	''' and delete tools one at a time, the rest through the AddRange call before the later AddTool
	''' calls.
	''' </summary>
	Private Sub InitToolbars()
		Dim homeRibbonTab As RibbonTab = screenLayoutsToolbarsManager.Ribbon.Tabs("home")

		' Set up Ribbon groups
		Dim addGroup As RibbonGroup = New RibbonGroup("Add", ResourceValuesContext.Instance.GetString("add"))
		addGroup.PreferredToolSize = RibbonToolSize.Large
		Dim deleteGroup As RibbonGroup = New RibbonGroup("Delete", ResourceValuesContext.Instance.GetString("delete"))
		deleteGroup.PreferredToolSize = RibbonToolSize.Large
		Dim editGroup As RibbonGroup = New RibbonGroup("Edit", ResourceValuesContext.Instance.GetString("edit"))
		editGroup.PreferredToolSize = RibbonToolSize.Normal
		Dim exportGroup As RibbonGroup = New RibbonGroup("Export", ResourceValuesContext.Instance.GetString("export"))
		exportGroup.PreferredToolSize = RibbonToolSize.Large
		homeRibbonTab.Groups.Add(addGroup)
		homeRibbonTab.Groups.Add(deleteGroup)
		homeRibbonTab.Groups.Add(editGroup)
		homeRibbonTab.Groups.Add(exportGroup)

		' Import
		_importLayout = New ButtonTool("Add")
		_importLayout.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.UploadImport_16x16
		_importLayout.SharedProps.AppearancesLarge.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.UploadImport_32x32
		_importLayout.SharedProps.Caption = ResourceValuesContext.Instance.GetString("import")
		screenLayoutsToolbarsManager.Tools.Add(_importLayout)
		addGroup.Tools.AddTool(_importLayout.Key)

		' Delete
		_deleteLayout = New ButtonTool("Delete")
		_deleteLayout.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete")
		_deleteLayout.SharedProps.AppearancesLarge.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Delete_Large
		_deleteLayout.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{fal-times}", 16, 16, Elvetix.Core.Win.UI.ThemeIcons.DeleteItemColor, System.Drawing.Color.Transparent)
		screenLayoutsToolbarsManager.Tools.Add(_deleteLayout)
		deleteGroup.Tools.AddTool(_deleteLayout.Key)

		' Copy
		_copyLayoutTool = New PopupMenuTool("Copy")
		_copyLayoutTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("copy")
		_copyLayoutTool.SharedProps.AppearancesLarge.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Copy_Large
		_copyLayoutTool.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Copy_Small
		_copyLayoutTool.DropDownArrowStyle = DropDownArrowStyle.Standard
		_copyToReceiveUpdate = New ButtonTool("CopyToReceiveUpdate")
		' Captions use each screen's configured ScreenName, so the menu matches the group-by row
		' titles built in layoutsGrid_InitializeGroupByRow.
		_copyToReceiveUpdate.SharedProps.Caption = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.ReceiveUpdate).ScreenName
		_copyToReceiveUpdate.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.ReceiveButton_Small

		_copyToSortTool = New ButtonTool("CopyToSort")
		_copyToSortTool.SharedProps.Caption = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Sort).ScreenName
		_copyToSortTool.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.SortButton_Small
		_copyToToDoTool = New ButtonTool("CopyToToDo")
		_copyToToDoTool.SharedProps.Caption = ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.ToDo).ScreenName
		_copyToToDoTool.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.ToDoButton_Small

		' Export
		_exportLayouts = New ButtonTool("Export")
		_exportLayouts.SharedProps.Caption = ResourceValuesContext.Instance.GetString("export")
		_exportLayouts.SharedProps.AppearancesLarge.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.DownloadExport_32x32
		_exportLayouts.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.DownloadExport_16x16

		' Default
		_toggleDefaultLayout = New ButtonTool("ToggleDefaultLayout")
		_toggleDefaultLayout.SharedProps.Caption = ResourceValuesContext.Instance.GetString("set_as_default")
		_toggleDefaultLayout.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Checkmark_Blue_32x32

		' Layout context menu
		layoutsGridContextMenu = New PopupMenuTool("LayoutsGridContextMenu")

		' Add tools to toolbar
		screenLayoutsToolbarsManager.Tools.AddRange(New ToolBase() {_copyLayoutTool, _copyToReceiveUpdate, _copyToSortTool, _copyToToDoTool, _exportLayouts,
																	layoutsGridContextMenu, _toggleDefaultLayout})
		addGroup.Tools.AddTool(_copyLayoutTool.Key)
		_copyLayoutTool.Tools.AddTool(_copyToReceiveUpdate.Key)
		_copyLayoutTool.Tools.AddTool(_copyToSortTool.Key)
		_copyLayoutTool.Tools.AddTool(_copyToToDoTool.Key)

		editGroup.Tools.AddTool(_toggleDefaultLayout.Key)
		exportGroup.Tools.AddTool(_exportLayouts.Key)

		layoutsGridContextMenu.Tools.AddTool(_importLayout.Key)

		' IsFirstInGroup draws a separator above each section, leaving import as the lone first
		' item.
		layoutsGridContextMenu.Tools.AddTool(_toggleDefaultLayout.Key).InstanceProps.IsFirstInGroup = True
		layoutsGridContextMenu.Tools.AddTool(_copyLayoutTool.Key).InstanceProps.IsFirstInGroup = True
		layoutsGridContextMenu.Tools.AddTool(_exportLayouts.Key).InstanceProps.IsFirstInGroup = True
		layoutsGridContextMenu.Tools.AddTool(_deleteLayout.Key).InstanceProps.IsFirstInGroup = True
	End Sub
#End Region

#Region "Grid"
	''' <summary>
	''' Unhooks the old table before replacing it, so an earlier DataSet no longer calls
	''' OnDataChanged. Then it loads fresh data, sets Save/Revert from its change state, binds it,
	''' hooks the new table and expands every screen group. GetScreenLayouts must return a DataSet
	''' with at least one table.
	''' </summary>
	Private Sub AssignData()
		' Unlisten for data changes with old data (if any)
		If _dsLayouts IsNot Nothing Then
			ClearListenForDataChanges(_dsLayouts.Tables(0))
		End If

		_dsLayouts = ZenneRixData.GetScreenLayouts
		SetToolsEnabled(_dsLayouts IsNot Nothing AndAlso _dsLayouts.HasChanges)

		layoutsGrid.DataSource = _dsLayouts

		' Subscribe to data change notifications so that we know when to enable saving
		ListenForDataChanges(_dsLayouts.Tables(0))

		layoutsGrid.Rows.ExpandAll(True)
	End Sub

	''' <summary>
	''' Each time the row changes, the tool states, the preview and the properties label are rebuilt
	''' from the new active row.
	''' </summary>
	Private Sub layoutsGrid_AfterRowActivate(sender As Object, e As EventArgs) Handles layoutsGrid.AfterRowActivate
		UpdateToolsView()
		RefreshScreenLayoutImage()
		UpdateLayoutPropertiesLabel()
	End Sub

	''' <summary>
	''' Delete is enabled for any active row, including a screen group row, because it works on the
	''' selected rows. Copy and default-toggle need a data row. Example: the active row is a Sort
	''' layout with ID 7 and the Sort default is 7, so the toggle shows the clear_default caption
	''' with the No_Small image.
	''' </summary>
	Private Sub UpdateToolsView()
		Dim isRowActive As Boolean = (layoutsGrid.ActiveRow IsNot Nothing)
		Dim isDataRowActive As Boolean = isRowActive AndAlso layoutsGrid.ActiveRow.IsDataRow

		_copyLayoutTool.SharedProps.Enabled = isDataRowActive
		_deleteLayout.SharedProps.Enabled = isRowActive
		_toggleDefaultLayout.SharedProps.Enabled = isDataRowActive

		If isDataRowActive Then
			If IsRowDefaultLayout(layoutsGrid.ActiveRow) Then
				_toggleDefaultLayout.SharedProps.Caption = ResourceValuesContext.Instance.GetString("clear_default")
				_toggleDefaultLayout.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.No_Small
			Else
				_toggleDefaultLayout.SharedProps.Caption = ResourceValuesContext.Instance.GetString("set_as_default")
				_toggleDefaultLayout.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Checkmark_Blue_32x32
			End If
		End If
	End Sub

	''' <summary>
	''' Group rows, no active row, or no image from the helper leave layoutImage as Nothing and hide
	''' the preview.
	''' </summary>
	Private Sub RefreshScreenLayoutImage()
		Dim layoutImage As System.Drawing.Image = Nothing
		If layoutsGrid.ActiveRow IsNot Nothing AndAlso layoutsGrid.ActiveRow.IsDataRow Then
			layoutImage = ManageScreenLayoutsHelper.GetLayoutImageFromRow(layoutsGrid.ActiveRow)
		End If

		If layoutImage IsNot Nothing Then
			' Scale image to fit preview area
			Dim imgBounds As System.Drawing.Rectangle = TalriTia.Windows.Drawing.DrawingUtils.ScaleDimensions(layoutImage.Size, MAX_IMG_BOUNDS)

			' Center the image bounds in our preview area
			pbLayoutPreview.Bounds = TalriTia.Windows.Drawing.DrawingUtils.CenterRectangle(imgBounds, MAX_IMG_BOUNDS)

			pbLayoutPreview.Image = layoutImage
			pbLayoutPreview.Visible = True
		Else
			' No image, hide and reset the preview
			pbLayoutPreview.Visible = False
			pbLayoutPreview.Image = Nothing
		End If
	End Sub

	''' <summary>
	''' The table comes from the grid's DataSource, so this relies on the DataSet set in AssignData.
	''' Name is shown first and description second. Layout_Screen becomes a group-by column, so rows
	''' appear under one group per screen.
	''' </summary>
	Private Sub layoutsGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles layoutsGrid.InitializeLayout
		Dim dt As DataTable = DirectCast(DirectCast(sender, UltraWinGrid.UltraGrid).DataSource, DataSet).Tables(0)

		e.Layout.Override.SelectTypeCol = UltraWinGrid.SelectType.None
		e.Layout.Override.SelectTypeCell = UltraWinGrid.SelectType.None
		e.Layout.Override.AllowUpdate = DefaultableBoolean.True
		e.Layout.Override.RowSizing = UltraWinGrid.RowSizing.Fixed

		' Set up Columns
		Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

		Dim visiblePos = 0
		Dim col As UltraWinGrid.UltraGridColumn
		col = band.Columns(dt.Columns.Item("Layout_Name").ColumnName)
		col.Header.Caption = ResourceValuesContext.Instance.GetString("Name")
		col.Hidden = False
		col.Header.VisiblePosition = visiblePos
		col.AllowGroupBy = DefaultableBoolean.False
		col.Width = 200
		col.Style = UltraWinGrid.ColumnStyle.EditButton 'note: this will give us a button to toggle the default screen layout
		' Lets the grid show the column error that layoutsGrid_CellChange sets on an empty name.
		col.SupportDataErrorInfo = DefaultableBoolean.True
		visiblePos += 1
		col = band.Columns(dt.Columns.Item("Layout_Description").ColumnName)
		col.Header.Caption = ResourceValuesContext.Instance.GetString("description")
		col.AllowGroupBy = DefaultableBoolean.False
		col.Hidden = False
		col.Header.VisiblePosition = visiblePos
		visiblePos += 1
		col = band.Columns(dt.Columns.Item("Layout_Screen").ColumnName)
		col.Header.Caption = ResourceValuesContext.Instance.GetString("screen")

		' OutlookGroupBy with the group-by box hidden means the grouping is fixed. Users cannot
		' drag columns in or out of it.
		e.Layout.ViewStyleBand = UltraWinGrid.ViewStyleBand.OutlookGroupBy
		e.Layout.GroupByBox.Hidden = True
		' Arguments are column, descending = False, groupBy = True: screens in ascending order,
		' grouped.
		band.SortedColumns.Add(col, False, True)

		e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn

	End Sub

	Private Sub layoutsGrid_InitializeGroupByRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeGroupByRowEventArgs) Handles layoutsGrid.InitializeGroupByRow
		If e.Row.Column.Key.Equals("Layout_Screen", StringComparison.OrdinalIgnoreCase) Then
			Dim layoutType As Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType = CType(Convert.ToInt32(e.Row.Value), Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType)

			Dim sDescription As String = ResourceValuesContext.Instance.GetString("screen") & ": "

			Select Case layoutType
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Receive
					' Display name of this row
					sDescription &= ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.ReceiveUpdate).ScreenName
					DirectCast(e.Row, UltraWinGrid.UltraGridRow).Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.ReceiveButton_Small
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Sort
					sDescription &= ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Sort).ScreenName
					DirectCast(e.Row, UltraWinGrid.UltraGridRow).Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.SortButton_Small
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.ToDo
					sDescription &= ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.ToDo).ScreenName
					DirectCast(e.Row, UltraWinGrid.UltraGridRow).Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.ToDoButton_Small
			End Select

			' Taller group rows leave room for the screen icon.
			e.Row.Height = 30
			e.Row.Description = sDescription
		End If
	End Sub

	''' <summary>
	''' A right click first makes the row under the pointer the target, so menu commands act on what
	''' was clicked. Export and delete appear on data or group rows, copy only on data rows. On
	''' empty space only import and the default toggle remain.
	''' </summary>
	Private Sub layoutsGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles layoutsGrid.MouseUp
		Dim grid As UltraWinGrid.UltraGrid = DirectCast(sender, UltraWinGrid.UltraGrid)

		If e.Button = MouseButtons.Right Then
			Dim lastEnteredRow As UltraWinGrid.UltraGridRow = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetLastEnteredRow(grid)
			Dim isDataRow As Boolean = (lastEnteredRow IsNot Nothing AndAlso lastEnteredRow.IsDataRow)
			Dim isGroupByRow As Boolean = (lastEnteredRow IsNot Nothing AndAlso lastEnteredRow.IsGroupByRow)

			If isDataRow Then
				' If we right clicked on a layout that is not selected, select it
				If Not lastEnteredRow.IsActiveRow AndAlso Not lastEnteredRow.Selected Then
					grid.Selected.Rows.Clear()
					lastEnteredRow.Selected = True
					grid.Refresh()
				End If

				' Making it the active row fires layoutsGrid_AfterRowActivate when the row
				' changes, which refreshes tool states before the menu opens.
				grid.ActiveRow = lastEnteredRow
			End If

			layoutsGridContextMenu.Tools(_exportLayouts.Key).InstanceProps.Visible = If(isDataRow OrElse isGroupByRow, Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
			layoutsGridContextMenu.Tools(_deleteLayout.Key).InstanceProps.Visible = If(isDataRow OrElse isGroupByRow, Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
			layoutsGridContextMenu.Tools(_copyLayoutTool.Key).InstanceProps.Visible = If(isDataRow, Infragistics.Win.DefaultableBoolean.True, Infragistics.Win.DefaultableBoolean.False)
			layoutsGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
		End If
	End Sub

	''' <summary>
	''' Allows a copy drop if at least one dropped file has an .ilx extension, compared
	''' case-insensitively. For example, a.txt together with b.ILX is accepted, and only b.ILX is
	''' imported on drop.
	''' </summary>
	Private Sub layoutsGrid_DragEnter(sender As Object, e As DragEventArgs) Handles layoutsGrid.DragEnter
		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			' Only layout files (*.ilx) are supported
			For Each oFile As String In DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
				If IO.Path.GetExtension(oFile).Equals(".ilx", StringComparison.OrdinalIgnoreCase) Then
					e.Effect = DragDropEffects.Copy
					Exit For
				End If
			Next
		Else
			e.Effect = DragDropEffects.None
		End If
	End Sub

	''' <summary>
	''' Keeps only the .ilx paths and hands them to the helper, which adds them to layoutsGrid.
	''' Other files are dropped silently, and if none match the helper gets an empty array.
	''' </summary>
	Private Sub layoutsGrid_DragDrop(sender As Object, e As DragEventArgs) Handles layoutsGrid.DragDrop
		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			Dim files As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
			e.Effect = DragDropEffects.Copy

			Dim layoutFiles As New List(Of String)(files.Length)
			For Each filePath As String In files
				If IO.Path.GetExtension(filePath).Equals(".ilx", StringComparison.OrdinalIgnoreCase) Then
					e.Effect = DragDropEffects.Copy
					layoutFiles.Add(filePath)
				End If
			Next

			ManageScreenLayoutsHelper.ImportLayouts(layoutsGrid, layoutFiles.ToArray())
		Else
			e.Effect = DragDropEffects.None
		End If
	End Sub

	''' <summary>
	''' Preview area inside gbPreviewImage, set in the Load handler from its client size. Example: a
	''' client size of 300×200 gives Rectangle(3, 22, 294, 176), since 200 − 22 − 2 = 176.
	''' </summary>
	Private MAX_IMG_BOUNDS As System.Drawing.Rectangle

	''' <summary>
	''' Reads Layout_Screen to choose that screen's DefaultScreenLayout from the client settings and
	''' compares it with Layout_ID. It returns False for group rows, for a screen with no default,
	''' and for layout types other than the three handled. Example: a Receive row with ID 12 is the
	''' default only when Receive.DefaultScreenLayout is 12.
	''' </summary>
	Private Function IsRowDefaultLayout(row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
		If row.IsDataRow Then
			' Get default layout ID for this screen type
			Dim layoutScreen = CType(Convert.ToInt32(row.Cells("Layout_Screen").Value), Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType)
			Dim nDefaultLayout As Nullable(Of Integer) = Nothing

			Select Case layoutScreen
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Receive
					nDefaultLayout = ZenneRixData.GetClientSettings.Receive.DefaultScreenLayout
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Sort
					nDefaultLayout = ZenneRixData.GetClientSettings.Sort.DefaultScreenLayout
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.ToDo
					nDefaultLayout = ZenneRixData.GetClientSettings.ToDo.DefaultScreenLayout
			End Select

			' Compare layout id
			Dim layoutId = Convert.ToInt32(row.Cells("Layout_ID").Value)
			If nDefaultLayout.HasValue AndAlso nDefaultLayout.Value = layoutId Then
				Return True
			End If
		End If

		Return False
	End Function

	''' <summary>
	''' A default row gets a bold name with a checkmark, and its button shows No_Small to clear the
	''' default. Any other row is reset and its button shows the checkmark to set it. The Tag flag
	''' is what layoutsGrid_MouseEnterElement reads.
	''' </summary>
	Private Sub SetDefaultLayoutRowAppearance(row As Infragistics.Win.UltraWinGrid.UltraGridRow)
		Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell = row.Cells("Layout_Name")

		If IsRowDefaultLayout(row) Then
			' Show checkmark icon
			cell.Appearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Checkmark_Blue_32x32
			' Use bold for default layout
			cell.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

			' Set toggle button image
			cell.ButtonAppearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.No_Small

			' Stash default along with appearance object in tag property so we don't have to figure this out again
			' when resetting the button image on mouse enter.
			cell.Appearance.Tag = True
		Else
			' Otherwise, reset the appearance
			cell.Appearance.Reset()

			' Stash default along with appearance object in tag property so we don't have to figure this out again
			' when resetting the button image on mouse enter.
			cell.Appearance.Tag = False

			' Set toggle button image
			cell.ButtonAppearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Checkmark_Blue_32x32
		End If
	End Sub

	''' <summary>
	''' Also fires for every row when ToggleDefaultLayout refreshes with FireInitializeRow, so the
	''' old default loses its styling and the new one gains it.
	''' </summary>
	Private Sub layoutsGrid_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles layoutsGrid.InitializeRow
		If e.Row.IsDataRow Then
			' Set the name cell appearance every time a row is loaded.
			SetDefaultLayoutRowAppearance(e.Row)
		End If
	End Sub

	''' <summary>
	''' Computes the preview bounds from the group box once the form loads, then shows the preview
	''' for whatever row is active.
	''' </summary>
	Private Sub ManageScreenLayoutsDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		MAX_IMG_BOUNDS = New System.Drawing.Rectangle(3, 22, gbPreviewImage.ClientSize.Width - 6, gbPreviewImage.ClientSize.Height - 22 - 2)
		RefreshScreenLayoutImage()
	End Sub

	''' <summary>
	''' Dispatches every ribbon and context-menu click by tool key. Save and Revert are the designer
	''' keys. Copy acts on layoutsGrid.ActiveRow, which the tool states only enable for data rows.
	''' </summary>
	Private Sub screenLayoutsToolbarsManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles screenLayoutsToolbarsManager.ToolClick
		Dim sToolKey As String = e.Tool.Key
		If sToolKey = _deleteLayout.Key Then
			' Deleted Layout
			layoutsGrid.DeleteSelectedRows(True)
		ElseIf sToolKey = _importLayout.Key Then
			'	Import
			ManageScreenLayoutsHelper.DoLayoutImport(layoutsGrid)
		ElseIf sToolKey = _copyLayoutTool.Key Then
			' Clone Layout
			Dim layoutType = ManageScreenLayoutsHelper.GetLayoutType(layoutsGrid.ActiveRow)
			ManageScreenLayoutsHelper.CopyLayoutTo(layoutsGrid.ActiveRow, layoutType)
		ElseIf sToolKey = _copyToReceiveUpdate.Key Then
			ManageScreenLayoutsHelper.CopyLayoutTo(layoutsGrid.ActiveRow, Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Receive)
		ElseIf sToolKey = _copyToSortTool.Key Then
			ManageScreenLayoutsHelper.CopyLayoutTo(layoutsGrid.ActiveRow, Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Sort)
		ElseIf sToolKey = _copyToToDoTool.Key Then
			ManageScreenLayoutsHelper.CopyLayoutTo(layoutsGrid.ActiveRow, Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.ToDo)
		ElseIf sToolKey = _exportLayouts.Key Then
			' Export
			If AssertNoErrors("Export this layout") Then
				ManageScreenLayoutsHelper.ExportSelectedLayouts(Me, layoutsGrid)
			End If
		ElseIf sToolKey = _toggleDefaultLayout.Key Then
			ToggleDefaultLayout(layoutsGrid.ActiveRow)
		ElseIf sToolKey = "Save" Then
			DoSaveLayouts()
		ElseIf sToolKey = "Revert" Then
			RejectChanges()
		End If
	End Sub

	''' <summary>
	''' Shows how many rows in Tables(0) have errors and builds the message from errorNoun. Example:
	''' two nameless layouts and "Save your changes" give "You have 2 error(s)!." followed by "You
	''' cannot Save your changes until...". It returns False in that case so the caller stops.
	''' </summary>
	Private Function AssertNoErrors(errorNoun As String) As Boolean
		Dim bHasErrors As Boolean = Me.HasErrors
		If bHasErrors Then
			MessageBox.Show("You have " & _dsLayouts.Tables(0).GetErrors.Length.ToString() & " error(s)!." & Environment.NewLine & Environment.NewLine & "You cannot " & errorNoun & " until you have fixed these errors.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Saves only when there are changes and no errors. UpdateScreenLayouts fills the dictionary
	''' with old ID to new ID pairs for inserted rows. A default that pointed at an old ID is moved
	''' to the new one, for example 5 → 42, so it stays set after saving. On an exception the error
	''' is shown and the changes stay pending.
	''' </summary>
	Private Sub DoSaveLayouts()
		If HasChanges() AndAlso AssertNoErrors("Save your changes") Then
			' oldId => newId
			Dim dictNewLayoutIDs = New Dictionary(Of Integer, Integer)

			' Update database, synching newly inserted layout ids
			Try
				ZenneRixData.UpdateScreenLayouts(dictNewLayoutIDs)
			Catch ex As Exception
				LoggingHandler.DisplayAndHandleError(ex, "An error occurred saving your layout changes.")
				Return
			End Try

			Dim settings As Settings.IClientPerScreenSettings = Nothing

			For Each screensWithSettings As DesktopClientProcessType In New DesktopClientProcessType() {DesktopClientProcessType.ReceiveUpdate, DesktopClientProcessType.Sort, DesktopClientProcessType.ToDo}
				settings = ZenneRixData.GetClientSettingsPerScreen(screensWithSettings)
				' Screens without a default have nothing to remap.
				If settings.DefaultScreenLayout Is Nothing Then
					Continue For
				End If

				If dictNewLayoutIDs.ContainsKey(settings.DefaultScreenLayout.Value) Then
					settings.DefaultScreenLayout = dictNewLayoutIDs(settings.DefaultScreenLayout.Value)
				End If
			Next

			' Re-assign our data
			AssignData()
		End If
	End Sub

	''' <summary>
	''' Restores the Layout_Name button image from the Tag flag set in SetDefaultLayoutRowAppearance
	''' when the pointer enters such a cell. A Tag that was never set converts to False and shows
	''' the checkmark.
	''' </summary>
	Private Sub layoutsGrid_MouseEnterElement(sender As Object, e As Infragistics.Win.UIElementEventArgs) Handles layoutsGrid.MouseEnterElement
		Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetLastEnteredCell(DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid))
		If cell IsNot Nothing AndAlso cell.Column.Key.Equals("Layout_Name", StringComparison.OrdinalIgnoreCase) Then
			If CBool(cell.Appearance.Tag) Then
				cell.ButtonAppearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.No_Small
			Else
				cell.ButtonAppearance.Image = Elvetix.Core.Win.UI.SharedResourceHelper.Checkmark_Blue_32x32
			End If
		End If
	End Sub

	''' <summary>
	''' Only Layout_Name has a button (EditButton style), and it toggles that row's default.
	''' </summary>
	Private Sub layoutsGrid_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles layoutsGrid.ClickCellButton
		Select Case e.Cell.Column.Key
			Case "Layout_Name"
				ToggleDefaultLayout(e.Cell.Row)
		End Select
	End Sub

	''' <summary>
	''' If the row is already its screen's default, the default is cleared (Nothing). Otherwise it
	''' becomes the row's layout ID. Each screen holds a single value, so setting a new default
	''' replaces the old one. The refresh then restyles every row and the toggle caption is updated.
	''' </summary>
	Private Sub ToggleDefaultLayout(row As Infragistics.Win.UltraWinGrid.UltraGridRow)
		If row IsNot Nothing AndAlso row.IsDataRow Then
			' Update default layouts per screen
			' newDefault = Nothing => clear current
			Dim newDefault As New Nullable(Of Integer)
			newDefault = Nothing

			Dim layoutType As Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType = ManageScreenLayoutsHelper.GetLayoutType(row)

			Dim bIsRowDefaultLayout As Boolean = IsRowDefaultLayout(row)
			If bIsRowDefaultLayout Then
				newDefault = Nothing
			Else
				newDefault = ManageScreenLayoutsHelper.GetLayoutId(row)
			End If

			Select Case layoutType
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Receive
					ZenneRixData.GetClientSettings().Receive.DefaultScreenLayout = newDefault
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.Sort
					ZenneRixData.GetClientSettings().Sort.DefaultScreenLayout = newDefault
				Case Global.Elvetix.Core.Win.UI.ElvetixLayoutManager.LayoutType.ToDo
					ZenneRixData.GetClientSettings().ToDo.DefaultScreenLayout = newDefault
			End Select

			layoutsGrid.Rows.Refresh(UltraWinGrid.RefreshRow.FireInitializeRow, True)
			UpdateToolsView()
		End If
	End Sub
#End Region

#Region "Data Changes"
	''' <summary>
	''' Routes each table change event to OnDataChanged so Save and Revert turn on. It must be
	''' undone with ClearListenForDataChanges on the same table before the table is dropped.
	''' </summary>
	Public Sub ListenForDataChanges(dt As DataTable)
		AddHandler dt.TableCleared, AddressOf DataTable_TableCleared
		AddHandler dt.RowDeleted, AddressOf DataTable_DataRowChanged
		AddHandler dt.RowChanged, AddressOf DataTable_DataRowChanged
		AddHandler dt.TableNewRow, AddressOf DataTable_NewRow
		AddHandler dt.ColumnChanged, AddressOf DataTable_ColumnChanged
	End Sub

	''' <summary>
	''' Removes exactly the five handlers added by ListenForDataChanges.
	''' </summary>
	Protected Sub ClearListenForDataChanges(dt As DataTable)
		RemoveHandler dt.TableNewRow, AddressOf DataTable_NewRow
		RemoveHandler dt.ColumnChanged, AddressOf DataTable_ColumnChanged
		RemoveHandler dt.TableCleared, AddressOf DataTable_TableCleared
		RemoveHandler dt.RowDeleted, AddressOf DataTable_DataRowChanged
		RemoveHandler dt.RowChanged, AddressOf DataTable_DataRowChanged
	End Sub

	Private Sub DataTable_DataRowChanged(sender As Object, e As System.Data.DataRowChangeEventArgs)
		OnDataChanged()
	End Sub

	Private Sub DataTable_NewRow(sender As Object, e As System.Data.DataTableNewRowEventArgs)
		OnDataChanged()
	End Sub

	Private Sub DataTable_ColumnChanged(sender As Object, e As System.Data.DataColumnChangeEventArgs)
		OnDataChanged()
	End Sub

	Private Sub DataTable_TableCleared(sender As Object, e As System.Data.DataTableClearEventArgs)
		OnDataChanged()
	End Sub

	''' <summary>
	''' Enables Save/Revert without checking the DataSet. An edit that restores the original value
	''' still leaves them on until UpdateDataToolsView recomputes.
	''' </summary>
	Protected Sub OnDataChanged()
		SetToolsEnabled(True)
	End Sub

	''' <summary>
	''' With no DataSet loaded this counts as having no changes; HasErrors below follows the same
	''' rule.
	''' </summary>
	Private Function HasChanges() As Boolean
		If _dsLayouts IsNot Nothing AndAlso _dsLayouts.HasChanges Then
			Return True
		End If
		Return False
	End Function

	Private Function HasErrors() As Boolean
		If _dsLayouts IsNot Nothing AndAlso _dsLayouts.HasErrors Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Rolls back every pending edit. Inserted rows vanish, so defaults that pointed at them are
	''' cleared before the tool state is recomputed.
	''' </summary>
	Private Sub RejectChanges()
		_dsLayouts.RejectChanges()
		UpdateDefaultScreenLayouts()
		UpdateDataToolsView()
	End Sub

	''' <summary>
	''' For each of the three screens, clears a default whose layout ID DoesScreenLayoutExist no
	''' longer finds. It runs after deletes and reverts.
	''' </summary>
	Private Sub UpdateDefaultScreenLayouts()
		' Update default layouts per screen
		Dim settings As Settings.IClientPerScreenSettings = Nothing
		For Each screensWithSettings As DesktopClientProcessType In New DesktopClientProcessType() {DesktopClientProcessType.ReceiveUpdate, DesktopClientProcessType.Sort, DesktopClientProcessType.ToDo}
			settings = ZenneRixData.GetClientSettingsPerScreen(screensWithSettings)
			If settings.DefaultScreenLayout IsNot Nothing Then
				If Not ZenneRixData.DoesScreenLayoutExist(settings.DefaultScreenLayout.Value) Then
					settings.DefaultScreenLayout = Nothing
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Only closes started by the user are checked. Yes saves, and the form stays open if changes
	''' remain because saving failed or errors blocked it. No discards the changes, Cancel keeps the
	''' dialog open, and any other result lets it close.
	''' </summary>
	Private Sub ManageScreenLayoutsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		If Not e.CloseReason = CloseReason.UserClosing Then
			Return
		End If

		If HasChanges() Then
			Select Case MessageBoxHelper.ShowMessageBox(Me, "You have not saved your layout changes." & Environment.NewLine & Environment.NewLine & "Would you like to save them now?", "Save Layouts?", MessageBoxButtons.YesNoCancel, Elvetix.Core.Win.UI.SharedResourceHelper.Save_32x32)
				Case System.Windows.Forms.DialogResult.Yes
					DoSaveLayouts()
					If HasChanges() Then
						e.Cancel = True
					End If
				Case System.Windows.Forms.DialogResult.Cancel
					e.Cancel = True
					Return
				Case System.Windows.Forms.DialogResult.No
					RejectChanges()
				Case Else
					Return
			End Select
		End If
	End Sub

	''' <summary>
	''' After a delete: clear defaults that pointed at the removed layouts, recompute Save/Revert,
	''' then refresh the tools, preview and label for the new active row.
	''' </summary>
	Private Sub layoutsGrid_AfterRowsDeleted(sender As Object, e As EventArgs) Handles layoutsGrid.AfterRowsDeleted
		UpdateDefaultScreenLayouts()
		UpdateDataToolsView()
		UpdateToolsView()
		RefreshScreenLayoutImage()
		UpdateLayoutPropertiesLabel()
	End Sub
#End Region

#Region "Layout properties"
	''' <summary>
	''' Builds formatted markup for the label. SecurityElement.Escape turns characters such as &lt;
	''' and &amp; into entities, so a name like "A&lt;B" becomes "A&amp;lt;B" and shows as text. The
	''' description block is left out when it is empty.
	''' </summary>
	Private Sub UpdateLayoutPropertiesLabel()
		With layoutsGrid
			If .ActiveRow Is Nothing OrElse Not .ActiveRow.IsDataRow Then
				layoutPropertiesLabel.Value = String.Empty
				Return
			End If

			Dim row As UltraWinGrid.UltraGridRow = .ActiveRow
			Dim layoutName As String = Convert.ToString(row.GetCellValue("Layout_Name"))
			Dim layoutDescription As String = Convert.ToString(row.GetCellValue("Layout_Description"))

			Dim formattedText As String = String.Format("<b>{0}:</b>", ResourceValuesContext.Instance.GetString("Name"))
			formattedText &= String.Concat("<p>", System.Security.SecurityElement.Escape(layoutName), "</p>", "<br />")
			If Not String.IsNullOrEmpty(layoutDescription) Then
				formattedText &= String.Format("<b>{0}:</b>", ResourceValuesContext.Instance.GetString("description"))
				formattedText &= String.Concat("<p>", System.Security.SecurityElement.Escape(layoutDescription), "</p>")
			End If

			layoutPropertiesLabel.Value = formattedText
		End With
	End Sub
#End Region

#Region "Grid Cell Changes"
    ''' <summary>
    ''' Runs while the name is being edited, so it checks cell.Text rather than the committed value.
    ''' An empty name sets a column error on the underlying DataRow, which the grid shows and
    ''' HasErrors counts, blocking save and export. A non-empty name clears every error on that row.
    ''' </summary>
    Private Sub layoutsGrid_CellChange(sender As Object, e As UltraWinGrid.CellEventArgs) Handles layoutsGrid.CellChange
        Dim cell As UltraWinGrid.UltraGridCell = e.Cell
        If String.Equals(cell.Column.Key, "Layout_Name", StringComparison.OrdinalIgnoreCase) Then
            Dim dr As DataRow = DirectCast(cell.Row.ListObject, DataRowView).Row
            If String.IsNullOrEmpty(cell.Text) Then
                dr.SetColumnError("Layout_Name", "You must specify a name for this layout!")
            Else
                dr.ClearErrors()
            End If
        End If
    End Sub

#End Region

End Class
