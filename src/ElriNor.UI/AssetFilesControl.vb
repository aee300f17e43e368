' Shows the files attached to assets in a card-view grid, with one tab for the files of the
' selected assets and one for all files in the manifest, and lets the user add, quick-attach,
' open, locate, attach and remove them. Switching tabs rebinds the grid to either
' AssetManifest.Current.SelectedFiles or AllFiles. The current tab also sets the scope of each
' change: adds and attachments go to the selected assets or to all assets, and removals apply to
' the selection or to every asset. Toolbar and context-menu clicks all pass through one ToolClick
' handler that dispatches by tool key. Quick attach remembers a folder and extension in the client
' settings and adds the most recently written matching file from that folder.
Imports System.ComponentModel
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports TalriTia.Windows.Utils
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core.Win.UI
Imports Elvetix.Desktop.Core
Imports Intra.Resources.Core
Imports System.ServiceModel
Imports Elvetix.Contracts

Public Class AssetFilesControl
    ''' <summary>
    ''' Identifies which tab is active; None is returned when neither tab page is selected, and
    ''' menus and adds then do nothing.
    ''' </summary>
    Public Enum SelectedAssetAttachmentTab
        None = 0
        Selected = 1
        All = 2
    End Enum

    ''' <summary>
    ''' Tooltip that shows a file's preview image while the mouse is over a card caption; its image
    ''' is swapped on each caption hover.
    ''' </summary>
    Private _imagePreviewToolTip As Infragistics.Win.ToolTip
    ''' <summary>
    ''' Context menus built once in InitMenus; filesGrid_MouseUp picks one of the three by tab and
    ''' by whether any row is selected.
    ''' </summary>
    Private _selectedFilesContextMenu As PopupMenuTool
    Private _allFilesContextMenu As PopupMenuTool
    Private _noFilesSelectedContextMenu As PopupMenuTool

#Region "Construction and Disposal"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Theme and shared layout are applied before the grid-specific settings below, so the
        ' later assignments take precedence.
        ZenneRixUiHelper.ApplyControlTheme(filesGrid)

        ZenneRixUiHelper.SetupGridSharedDisplayLayout(filesGrid)
        ' Hides child bands, so only band 0 appears as cards.
        filesGrid.DisplayLayout.NewBandLoadStyle = NewBandLoadStyle.Hide

        selectedTabPage.Tab.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_selected_files")
        allTabPage.Tab.ToolTipText = ResourceValuesContext.Instance.GetString("tooltip_all_files")

        ' Create the tab images
        selectedTabPage.Tab.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Dark_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)
        selectedTabPage.Tab.HotTrackAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Light_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)
        selectedTabPage.Tab.ActiveAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Light_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)

        ' Caption drawing is delegated to a custom draw filter attached to the grid.
        filesGrid.DrawFilter = New AssetFiles_Card_Caption_Images_DrawFilter

        ' The tooltip is tied to filesGrid and uses a custom image, which
        ' filesGrid_MouseEnterElement fills with a file's preview.
        _imagePreviewToolTip = New Infragistics.Win.ToolTip(filesGrid)
        _imagePreviewToolTip.ToolTipImage = ToolTipImage.Custom

        InitMenus()

        ' Keeps the All tab caption in step with the file count; CleanupResources removes this
        ' handler so the manifest list stops referencing the control.
        AddHandler AssetManifest.Current.AllFiles.ListChanged, AddressOf AssetManifestAllFiles_ListChanged

        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        UltraTabControl1.Tabs("Selected").Text = ResourceValuesContext.Instance.GetString("selected")
        UltraTabControl1.Tabs("All").Text = ResourceValuesContext.Instance.GetString("all_files")
    End Sub

    ''' <summary>
    ''' Releases what the constructor set up: it unsubscribes from the manifest list and disposes
    ''' the preview tooltip together with any image it still holds, then clears the field so a
    ''' repeat call does nothing more.
    ''' </summary>
    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.AllFiles.ListChanged, AddressOf AssetManifestAllFiles_ListChanged

        If _imagePreviewToolTip IsNot Nothing Then
            If _imagePreviewToolTip.CustomToolTipImage IsNot Nothing Then
                _imagePreviewToolTip.CustomToolTipImage.Dispose()
            End If
            _imagePreviewToolTip.Dispose()
            _imagePreviewToolTip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the All tab caption on each change to the manifest's full file list; with 3 files
    ''' it uses the formatted "all_files_count" string with 3, and with 0 it falls back to the plain
    ''' "all_files" string.
    ''' </summary>
    Private Sub AssetManifestAllFiles_ListChanged(sender As Object, e As ListChangedEventArgs)
        Dim fileCount As Integer = AssetManifest.Current.AllFiles.Count
        Dim newText As String = "All Files"

        If fileCount > 0 Then
            newText = ResourceValuesContext.Instance.GetString("all_files_count", fileCount)
        Else
            newText = ResourceValuesContext.Instance.GetString("all_files", fileCount)
        End If

        allTabPage.Tab.Text = newText
    End Sub

#End Region

#Region "Context Menu"

    ''' <summary>
    ''' Builds the toolbar and the three context menus from shared tools. Each tool is registered in
    ''' UltraToolbarsManager1.Tools before it is placed by key, because toolbars and menus resolve
    ''' keys against that collection. The same tool instance in several menus shares caption, image
    ''' and enabled state.
    ''' </summary>
    Private Sub InitMenus()
        Dim mainToolbar As UltraToolbar = UltraToolbarsManager1.Toolbars("MainToolbar")
        mainToolbar.Settings.ToolDisplayStyle = ToolDisplayStyle.ImageAndText

        ' Locks the toolbar in place and turns off runtime customization, so users cannot
        ' rearrange or remove the tools.
        UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.None
        UltraToolbarsManager1.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbarsManager1.ToolbarSettings.ToolDisplayStyle = ToolDisplayStyle.Default
        UltraToolbarsManager1.RuntimeCustomizationOptions = RuntimeCustomizationOptions.None
        UltraToolbarsManager1.LockToolbars = True

        Dim addButtonTool As New ButtonTool("AddFile")
        addButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attach")
        addButtonTool.SharedProps.AppearancesSmall.AppearanceOnToolbar.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Light_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addButtonTool.SharedProps.AppearancesSmall.HotTrackAppearanceOnToolbar.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addButtonTool.SharedProps.AppearancesSmall.PressedAppearanceOnToolbar.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addButtonTool.SharedProps.AppearancesSmall.AppearanceOnMenu.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addButtonTool.SharedProps.AppearancesSmall.HotTrackAppearanceOnMenu.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        addButtonTool.SharedProps.AppearancesSmall.PressedAppearanceOnMenu.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.AttachFile_Dark_Small, SharedResourceHelper.AttachFile_Dark_HighContrast_16x16)
        UltraToolbarsManager1.Tools.Add(addButtonTool)
        mainToolbar.Tools.AddTool(addButtonTool.Key)

        Dim quickAttachPopupMenu As PopupMenuTool = New PopupMenuTool("QuickAttach")
        quickAttachPopupMenu.SharedProps.Caption = ResourceValuesContext.Instance.GetString("quick_attach")
        quickAttachPopupMenu.SharedProps.ToolTipText = ResourceValuesContext.Instance.GetString("caption_quick_attach")
        ' The segmented arrow lets the button part raise a QuickAttach click while the arrow opens
        ' the list holding the setup command.
        quickAttachPopupMenu.DropDownArrowStyle = DropDownArrowStyle.Segmented
        quickAttachPopupMenu.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.QuickAttachFile_Light_Small, SharedResourceHelper.QuickAttachFile_Dark_HighContrast_16x16)
        quickAttachPopupMenu.SharedProps.AppearancesSmall.HotTrackAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.QuickAttachFile_Dark_Small, SharedResourceHelper.QuickAttachFile_Dark_HighContrast_16x16)
        quickAttachPopupMenu.SharedProps.AppearancesSmall.PressedAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.QuickAttachFile_Dark_Small, SharedResourceHelper.QuickAttachFile_Dark_HighContrast_16x16)
        quickAttachPopupMenu.SharedProps.AppearancesSmall.AppearanceOnMenu.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.QuickAttachFile_Dark_Small, SharedResourceHelper.QuickAttachFile_Dark_HighContrast_16x16)
        UltraToolbarsManager1.Tools.Add(quickAttachPopupMenu)
        mainToolbar.Tools.AddTool(quickAttachPopupMenu.Key)

        Dim setupQuickAttachButton As New ButtonTool("SetupQuickAttachDirectory")
        setupQuickAttachButton.SharedProps.Caption = ResourceValuesContext.Instance.GetString("select_quick_attach_file")
        setupQuickAttachButton.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.FolderOpen_Dark_16x16
        UltraToolbarsManager1.Tools.Add(setupQuickAttachButton)

        ' The setup command sits only inside the QuickAttach drop-down, not directly on the
        ' toolbar.
        quickAttachPopupMenu.Tools.AddTool(setupQuickAttachButton.Key)

        ' Commands that always appear
        _allFilesContextMenu = New PopupMenuTool("AllFilesContextMenu")
        _selectedFilesContextMenu = New PopupMenuTool("SelectedFilesContextMenu")
        _noFilesSelectedContextMenu = New PopupMenuTool("NoFilesSelectedContextMenu")

        UltraToolbarsManager1.Tools.Add(_allFilesContextMenu)
        UltraToolbarsManager1.Tools.Add(_selectedFilesContextMenu)
        UltraToolbarsManager1.Tools.Add(_noFilesSelectedContextMenu)

        _allFilesContextMenu.Tools.AddTool(addButtonTool.Key)
        _selectedFilesContextMenu.Tools.AddTool(addButtonTool.Key)
        _noFilesSelectedContextMenu.Tools.AddTool(addButtonTool.Key)

        _allFilesContextMenu.Tools.AddTool(quickAttachPopupMenu.Key)
        _selectedFilesContextMenu.Tools.AddTool(quickAttachPopupMenu.Key)
        _noFilesSelectedContextMenu.Tools.AddTool(quickAttachPopupMenu.Key)

        Dim attachButtonTool As New ButtonTool("ApplyToSelected")
        attachButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attach_to_selected")
        attachButtonTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToSelectedAssets_Dark_Small, SharedResourceHelper.ApplyToSelectedAssets_Dark_HighContrast_Small)
        UltraToolbarsManager1.Tools.Add(attachButtonTool)
        ' Attach to selected assets appears only on the All tab menu, since files on the Selected
        ' tab already belong to the selected assets.
        _allFilesContextMenu.Tools.AddTool(attachButtonTool.Key).InstanceProps.IsFirstInGroup = True

        Dim applyAllButtonTool As New ButtonTool("ApplyToAll")
        applyAllButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("attach_to_all")
        applyAllButtonTool.SharedProps.AppearancesSmall.Appearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.ApplyToAllAssets_Dark_Small, SharedResourceHelper.ApplyToAllAssets_Dark_HighContrast_16x16)
        UltraToolbarsManager1.Tools.Add(applyAllButtonTool)
        _allFilesContextMenu.Tools.AddTool(applyAllButtonTool.Key)
        ' On the Selected tab menu Apply to all starts a group; on the All tab it follows Attach
        ' to selected in the same group.
        _selectedFilesContextMenu.Tools.AddTool(applyAllButtonTool.Key).InstanceProps.IsFirstInGroup = True

        Dim openButtonTool As New ButtonTool("Open")
        openButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("open")
        UltraToolbarsManager1.Tools.Add(openButtonTool)
        _allFilesContextMenu.Tools.AddTool(openButtonTool.Key).InstanceProps.IsFirstInGroup = True
        _selectedFilesContextMenu.Tools.AddTool(openButtonTool.Key).InstanceProps.IsFirstInGroup = True

        Dim showInFolderButtonTool As New ButtonTool("ShowInFolder")
        showInFolderButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("show_in_folder")
        UltraToolbarsManager1.Tools.Add(showInFolderButtonTool)
        _allFilesContextMenu.Tools.AddTool(showInFolderButtonTool.Key)
        _selectedFilesContextMenu.Tools.AddTool(showInFolderButtonTool.Key)

        ' Remove is offered only in the two menus used when rows are selected; RemoveFiles decides
        ' the scope from the active tab.
        Dim removeFileButtonTool As New ButtonTool("Remove")
        removeFileButtonTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("remove")
        UltraToolbarsManager1.Tools.Add(removeFileButtonTool)
        removeFileButtonTool.SharedProps.AppearancesSmall.Appearance.Image = FontIcons.IconFontHelper.CreateImage2("{fal-times}", 16, 16, ThemeIcons.DeleteItemColor, Color.Transparent)
        _allFilesContextMenu.Tools.AddTool(removeFileButtonTool.Key).InstanceProps.IsFirstInGroup = True
        _selectedFilesContextMenu.Tools.AddTool(removeFileButtonTool.Key).InstanceProps.IsFirstInGroup = True
    End Sub

    ''' <summary>
    ''' Single dispatch point for toolbar buttons and context-menu items, matched by the key each
    ''' tool was created with; unknown keys are ignored.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "AddFile"
                ShowAddFileDialog()
            Case "QuickAttach"
                DoQuickAttach()
            Case "SetupQuickAttachDirectory"
                SetupQuickAttach()
            Case "Remove"
                RemoveFiles()
            Case "Open"
                OpenActiveFile()
            Case "ShowInFolder"
                ShowActiveFileInFolder()
            Case "ApplyToAll"
                AttachSelectedFilesToAssets(ValueAssignmentOptions.ApplyToAll)
            Case "ApplyToSelected"
                AttachSelectedFilesToAssets(ValueAssignmentOptions.ApplyToSelected)
        End Select
    End Sub

    ''' <summary>
    ''' On right-click it first settles the selection and then shows a menu. A click on an
    ''' unselected row, or on no data row, clears the selection and selects only the clicked row. A
    ''' click on a row that is already selected keeps a multi-row selection. With nothing selected,
    ''' the reduced menu appears.
    ''' </summary>
    Private Sub filesGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles filesGrid.MouseUp
        Dim grid As UltraGrid = CType(sender, UltraGrid)

        If e.Button = MouseButtons.Right Then
            Dim row As UltraGridRow = UltraGridHelper.GetLastEnteredRow(grid)
            Dim selectRow As Boolean = row IsNot Nothing AndAlso row.IsDataRow

            If row Is Nothing OrElse Not row.IsDataRow OrElse Not row.Selected Then
                grid.Selected.Rows.Clear()
                ' Refresh repaints the grid after the cleared selection before the clicked row is
                ' selected.
                grid.Refresh()
            End If

            If selectRow Then
                grid.ActiveRow = row
                row.Selected = True
            End If

            If grid.Selected.Rows.Count <= 0 Then
                _noFilesSelectedContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
                Return
            End If

            ' Open and Show in folder are disabled for image entries, matching the AssetFileImage
            ' checks in OpenActiveFile and ShowActiveFileInFolder.
            Dim isImage As Boolean = TypeOf grid.ActiveRow.ListObject Is AssetFileImage
            UltraToolbarsManager1.Tools("Open").SharedProps.Enabled = Not isImage
            UltraToolbarsManager1.Tools("ShowInFolder").SharedProps.Enabled = Not isImage

            ' Any open menu is closed first, so a second right-click replaces the popup instead of
            ' stacking one on top of another.
            _noFilesSelectedContextMenu.ClosePopup()
            _allFilesContextMenu.ClosePopup()
            _selectedFilesContextMenu.ClosePopup()

            ' When neither tab is selected, no menu is shown for selected rows.
            Select Case SelectedTab
                Case SelectedAssetAttachmentTab.Selected
                    _selectedFilesContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
                Case SelectedAssetAttachmentTab.All
                    _allFilesContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
            End Select
        End If
    End Sub

#End Region

#Region "Grid Initialization and Update"

    ''' <summary>
    ''' Runs on each rebinding of the grid. It shows band 0 as auto-fitting cards and places Name
    ''' first and a multi-line Description second, both editable.
    ''' </summary>
    Private Sub filesGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles filesGrid.InitializeLayout
        Dim theBand As UltraGridBand = e.Layout.Bands(0)
        theBand.Hidden = False
        theBand.CardView = True

        theBand.CardSettings.AutoFit = True
        theBand.CardSettings.Style = CardStyle.StandardLabels

        theBand.Override.ActiveAppearancesEnabled = Infragistics.Win.DefaultableBoolean.False
        theBand.Override.CardCaptionAppearance.Image = ZenneRixUiHelper.SelectImage(SharedResourceHelper.Flag_Light_HighContrast_Small, SharedResourceHelper.Flag_Dark_HighContrast_Small)

        Dim visiblePosIndex As Integer = 0

        ' A column named Owner is rejected outright, so a data source exposing such a property
        ' fails at layout time.
        If theBand.Columns.Exists("Owner") Then
            Throw New InvalidOperationException("The AssetFile cannot contain an owner method that the grid can use otherwise errors will occur")
        End If

        With theBand.Columns("Name")
            .Hidden = False
            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .Header.VisiblePosition = visiblePosIndex
            visiblePosIndex += 1
        End With

        With theBand.Columns("Description")
            .Hidden = False
            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
            .Header.VisiblePosition = visiblePosIndex
            visiblePosIndex += 1
        End With
    End Sub

    ''' <summary>
    ''' Caption each card with the file name including its extension; the row's object is taken as
    ''' an AssetFile.
    ''' </summary>
    Private Sub filesGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles filesGrid.InitializeRow
        Dim assetFile As AssetFile = e.Row.ListObject
        e.Row.CardCaption = assetFile.NameWithExt
    End Sub

    ''' <summary>
    ''' Switching tabs swaps the grid's data source, which rebuilds layout and rows, so selection
    ''' and active row come from the new list.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        If e.Tab Is allTabPage.Tab Then
            filesGrid.DataSource = AssetManifest.Current.AllFiles
        ElseIf e.Tab Is selectedTabPage.Tab Then
            filesGrid.DataSource = AssetManifest.Current.SelectedFiles
        End If
    End Sub

    ''' <summary>
    ''' Walks up the element tree from the hovered element to find a card caption. Hovering anywhere
    ''' else hides the preview and drops its image. Over a caption, the preview is shown only if the
    ''' row's file has a preview image.
    ''' </summary>
    Private Sub filesGrid_MouseEnterElement(sender As Object, e As UIElementEventArgs) Handles filesGrid.MouseEnterElement
        Dim element As UIElement = e.Element
        Dim isCardCaption As Boolean = False

        Do While element IsNot Nothing
            If TypeOf element Is CardCaptionUIElement Then
                isCardCaption = True
                Exit Do
            End If
            element = element.Parent
        Loop

        If Not isCardCaption Then
            _imagePreviewToolTip.Hide()
            _imagePreviewToolTip.CustomToolTipImage = Nothing
            Return
        End If

        ' The row is taken from the original hovered element, not from the caption element found
        ' by the walk.
        Dim row As UltraGridRow = CType(e.Element.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If row IsNot Nothing Then
            Dim assetFile As AssetFile = CType(row.ListObject, AssetFile)
            _imagePreviewToolTip.CustomToolTipImage = assetFile.PreviewImage
            If _imagePreviewToolTip.CustomToolTipImage IsNot Nothing Then
                _imagePreviewToolTip.Show()
            End If
        End If
    End Sub

    Private Sub filesGrid_MouseLeave(sender As Object, e As EventArgs) Handles filesGrid.MouseLeave
        _imagePreviewToolTip.Hide()
    End Sub

    ''' <summary>
    ''' Ctrl+A selects every row in the grid's top-level row collection; other keys keep the grid's
    ''' default handling.
    ''' </summary>
    Private Sub filesGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles filesGrid.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.A
                    For Each row As UltraGridRow In filesGrid.Rows
                        row.Selected = True
                    Next
            End Select
        End If
    End Sub

#End Region

#Region "Show Active Attachment Tab"

    ''' <summary>
    ''' Maps the tab control's state to the enum; the setter selects the matching tab, which raises
    ''' SelectedTabChanged and rebinds the grid, and ignores None.
    ''' </summary>
    Public Property SelectedTab As SelectedAssetAttachmentTab
        Get
            If allTabPage.Tab.Selected Then
                Return SelectedAssetAttachmentTab.All
            Else
                If selectedTabPage.Tab.Selected Then
                    Return SelectedAssetAttachmentTab.Selected
                End If
            End If
            Return SelectedAssetAttachmentTab.None
        End Get
        Set(value As SelectedAssetAttachmentTab)
            Select Case value
                Case SelectedAssetAttachmentTab.Selected
                    selectedTabPage.Tab.Selected = True

                Case SelectedAssetAttachmentTab.All
                    allTabPage.Tab.Selected = True
            End Select
        End Set
    End Property

#End Region

#Region "Show Add File Dialog"

    ''' <summary>
    ''' Adds one file to the manifest with the scope of the current tab: the Selected tab adds to
    ''' the selected assets, the All tab to all assets, and None adds nothing. A failure is reported
    ''' for this path only, so callers looping over several files go on with the rest.
    ''' </summary>
    Private Sub AddFile(filepath As String)
        Try
            Select Case SelectedTab
                Case SelectedAssetAttachmentTab.Selected
                    AssetManifest.Current.AddFile(filepath, ValueAssignmentOptions.ApplyToSelected)
                Case SelectedAssetAttachmentTab.All
                    AssetManifest.Current.AddFile(filepath, ValueAssignmentOptions.ApplyToAll)
            End Select
        Catch ex As Exception
            MessageBoxHelper.ShowAddFileErrorMessage(ex, filepath)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick several existing files and adds each through AddFile, so one bad file
    ''' does not stop the others; the dialog is disposed in all cases.
    ''' </summary>
    Private Sub ShowAddFileDialog()
        Dim fileOpen As OpenFileDialog = New OpenFileDialog()

        fileOpen.CheckFileExists = True
        fileOpen.Multiselect = True
        fileOpen.ShowReadOnly = True
        fileOpen.Title = ResourceValuesContext.Instance.GetString("title_select_files_to_attach")

        Try
            Dim result As DialogResult = fileOpen.ShowDialog()
            If result = DialogResult.OK Then
                For Each s As String In fileOpen.FileNames
                    AddFile(s)
                Next
            End If
        Catch ex As Exception
            Throw
        Finally
            fileOpen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only file-list drops are accepted, and they are shown as a copy; any other data is refused.
    ''' </summary>
    Private Sub filesGrid_DragEnter(sender As Object, e As DragEventArgs) Handles filesGrid.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Each dropped path is added separately through AddFile with the current tab's scope.
    ''' </summary>
    Private Sub filesGrid_DragDrop(sender As Object, e As DragEventArgs) Handles filesGrid.DragDrop
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        For Each file As String In files
            AddFile(file)
        Next
    End Sub

#End Region

#Region "Attach and Remove Files"

    ''' <summary>
    ''' The selected rows are copied to a list before any attach call, so the loop does not depend
    ''' on grid updates that the manifest changes may cause.
    ''' </summary>
    Private Sub AttachSelectedFilesToAssets(attachOptions As ValueAssignmentOptions)
        Dim files As New List(Of AssetFile)
        Dim assetFile As AssetFile

        For Each row As UltraGridRow In filesGrid.Selected.Rows
            assetFile = CType(row.ListObject, AssetFile)
            files.Add(assetFile)
        Next

        For Each file As AssetFile In files
            AssetManifest.Current.AttachFileToAssets(file, attachOptions)
        Next
    End Sub

    ''' <summary>
    ''' Removal scope follows the tab: on the All tab files are removed from every asset, otherwise
    ''' (Selected or None) removeFromAll stays False.
    ''' </summary>
    Private Sub RemoveFiles()
        Dim removeFromAll As Boolean = False

        Select Case SelectedTab
            Case SelectedAssetAttachmentTab.Selected
                removeFromAll = False
            Case SelectedAssetAttachmentTab.All
                removeFromAll = True
        End Select

        ' Selected files are gathered first because removing them can change the bound list, and
        ' with it the grid's selected rows, during iteration.
        Dim filesToRemove As New List(Of AssetFile)
        For Each row As UltraGridRow In filesGrid.Selected.Rows
            filesToRemove.Add(CType(row.ListObject, AssetFile))
        Next

        For Each assetFile As AssetFile In filesToRemove
            AssetManifest.Current.RemoveFile(assetFile, removeFromAll)
        Next
    End Sub

#End Region

#Region "Show Files in Folder"

    ''' <summary>
    ''' Opens the active row's file only when it is a data row and not an image entry.
    ''' </summary>
    Private Sub OpenActiveFile()
        If filesGrid.ActiveRow IsNot Nothing AndAlso filesGrid.ActiveRow.IsDataRow Then
            Dim assetFile As AssetFile = filesGrid.ActiveRow.ListObject
            If TypeOf assetFile IsNot AssetFileImage Then
                Try
                    ' UseShellExecute opens the file with its associated program. Using disposes
                    ' only the Process object, and launch errors are shown to the user.
                    Using proc As New Process()
                        proc.StartInfo.UseShellExecute = True
                        proc.StartInfo.FileName = assetFile.Filepath
                        proc.Start()
                    End Using
                Catch ex As Exception
                    MessageBoxHelper.ShowErrorMessage(Me, "An error occurred opening the file: '" & assetFile.Filepath & "'", ex)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the containing folder with the file passed by name; failures are caught and not
    ''' reported.
    ''' </summary>
    Private Sub ShowActiveFileInFolder()
        If filesGrid.ActiveRow IsNot Nothing AndAlso filesGrid.ActiveRow.IsDataRow Then
            Dim assetFile As AssetFile = filesGrid.ActiveRow.ListObject
            If TypeOf assetFile IsNot AssetFileImage Then
                Try

                    GlobalUtils.OpenTargetDirectory(IO.Path.GetDirectoryName(assetFile.Filepath), IO.Path.GetFileName(assetFile.Filepath))
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

#End Region


#Region "Handle QuickAttach"

    ''' <summary>
    ''' Asks the user to pick one example file and stores its folder and extension as the
    ''' quick-attach settings. For example, picking scan1.pdf in a Scans folder stores that folder
    ''' and ".pdf". The dialog starts in the stored folder when it still exists. Returns True only
    ''' when a file was chosen.
    ''' </summary>
    Private Function SetupQuickAttach() As Boolean
        Dim folderPath As String = ZenneRixData.GetClientSettings().Misc.FileQuickAttachFolder
        Dim fileExt As String = ZenneRixData.GetClientSettings().Misc.FileQuickAttachFileType
        Dim fileOpen As OpenFileDialog = New OpenFileDialog()

        Try
            If Not String.IsNullOrEmpty(folderPath) AndAlso IO.Directory.Exists(folderPath) Then
                fileOpen.InitialDirectory = folderPath
            End If

            fileOpen.CheckFileExists = True
            fileOpen.ShowReadOnly = False
            fileOpen.Multiselect = False
            fileOpen.Filter = "All Files|*.*"
            fileOpen.Title = ResourceValuesContext.Instance.GetString("title_select_quick_attach_files")

            Dim result As DialogResult = fileOpen.ShowDialog()
            If result = DialogResult.OK Then
                fileExt = IO.Path.GetExtension(fileOpen.FileName)
                folderPath = IO.Path.GetDirectoryName(fileOpen.FileName)

                ZenneRixData.GetClientSettings.Misc.FileQuickAttachFolder = folderPath
                ZenneRixData.GetClientSettings.Misc.FileQuickAttachFileType = fileExt

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        Finally
            fileOpen.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the full path of the most recently written file in vDir (top level only) whose name
    ''' ends with vType, or an empty string when the folder is missing or has no match. The
    ''' extension is lowercased into a pattern such as "*.pdf". The strict comparison keeps the
    ''' first file found when two share the newest write time.
    ''' </summary>
    Private Shared Function GetNewestFileFromDir(ByVal vDir As String, ByVal vType As String) As String
        Dim newestFile As String = String.Empty
        Dim lastAccess As DateTime = DateTime.MinValue
        Dim searchType As String = "*" & vType.ToLower

        If IO.Directory.Exists(vDir) Then
            Dim allFiles() As String = IO.Directory.GetFiles(vDir, searchType, IO.SearchOption.TopDirectoryOnly)
            For Each filename As String In allFiles
                If IO.File.GetLastWriteTime(filename) > lastAccess Then
                    newestFile = filename
                    lastAccess = IO.File.GetLastWriteTime(filename)
                End If
            Next
        End If

        Return newestFile
    End Function

    ''' <summary>
    ''' Adds the newest file matching the stored folder and extension. A missing folder, an empty
    ''' extension or no matching file runs SetupQuickAttach and, if the user chose a file, tries
    ''' again from the start. Each retry that still finds nothing opens the setup dialog again,
    ''' until a match is found or the user cancels.
    ''' </summary>
    Private Sub DoQuickAttach()
        Dim folderPath As String = ZenneRixData.GetClientSettings().Misc.FileQuickAttachFolder
        Dim fileExt As String = ZenneRixData.GetClientSettings().Misc.FileQuickAttachFileType
        Dim newestFile As String

        If IO.Directory.Exists(folderPath) AndAlso Not String.IsNullOrEmpty(fileExt) Then
            newestFile = GetNewestFileFromDir(folderPath, fileExt)
            If String.IsNullOrEmpty(newestFile) Then
                If SetupQuickAttach() Then
                    DoQuickAttach()
                End If
                Return
            End If
        Else
            If SetupQuickAttach() Then
                DoQuickAttach()
            End If
            Return
        End If

        If Not String.IsNullOrEmpty(newestFile) Then
            AddFile(newestFile)
        End If
    End Sub
#End Region

End Class
