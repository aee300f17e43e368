Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.FormattedLinkLabel
Imports ElriNor.Core
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinToolbars
Imports ElriNor.DataModels
Imports Elvetix.Desktop.Core
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI

Public Class ToDoControl
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.IDLookupTextBox.AccessibleName = "ID"

        ZenneRixUiHelper.ApplyControlTheme(ToDoGrid)
        ZenneRixUiHelper.ApplyCellUrlTheme(ToDoGrid)
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(ToDoGrid)

        IDLookupTextBox.Appearance.Image = SharedResourceHelper.IdBadge_Dark_HighContrast_24x18
        IDLookupTextBox.NullTextAppearance = MainPanel.GetAssetScanTextBoxNullTextAppearance()

        ' Registers the ID box with AdvRelProcessor as the focus target for the AssetId source
        ' field.
        AdvRelProcessor.AddFocusableControl(IDLookupTextBox, New Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceField(Elvetix.Core.AdvancedRelationships.Desktop.Conditions.AdvRelSourceFields.AssetId))

        ' Add any initialization after the InitializeComponent() call.
        Me.UltraStatusBar1.Panels("Print").Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small

        ' SetupContextMenu must run before UpdateViewState, because UpdateViewState sets
        ' printGridTool.SharedProps.Enabled and printGridTool stays Nothing until SetupContextMenu
        ' creates it. The first UpdateViewState also creates the overlay label.
        SetupContextMenu()

        ' Set the view state.
        UpdateViewState()

        ' The new theme gets a draw filter that paints URL text in white, so the AssetID links
        ' stay readable on the selected row's highlight.
        If Elvetix.Core.Win.UI.ZenneRixUiHelper.UseNewTheme Then
            ToDoGrid.DrawFilter = New TalriTia.Infragistics.Win.UltraWinGrid.SelectedUrlDrawFilter(Color.White)
        End If

        Me.IDLookupTextBox.NullText = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("todo_click_here_to_swipe_id")
        Me.LookupIDLable.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("id_number")


    End Sub
    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.ToDos.PropertyChanged, AddressOf ToDos_PropertyChanged
        RemoveHandler AssetManifest.Current.ToDos.CanChangeLookupValueChanged, AddressOf ToDos_CanChangeLookupValueChanged
        RemoveHandler AssetManifest.Current.ToDos.AllItemsProcessedChanged, AddressOf ToDos_AllItemsProcessedChanged

    End Sub

    ''' <summary>
    ''' Handlers are attached at Load, not in the constructor, so they pair with the removals in
    ''' CleanupResources.
    ''' </summary>
    Private Sub ToDoControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler AssetManifest.Current.ToDos.PropertyChanged, AddressOf ToDos_PropertyChanged
        AddHandler AssetManifest.Current.ToDos.CanChangeLookupValueChanged, AddressOf ToDos_CanChangeLookupValueChanged
        AddHandler AssetManifest.Current.ToDos.AllItemsProcessedChanged, AddressOf ToDos_AllItemsProcessedChanged
    End Sub

    ''' <summary>
    ''' Recomputes every piece of screen state from the model. Printing is enabled only when
    ''' HasItems is true, then come the lookup box state and the overlay label. Calling it more than
    ''' once is harmless because each step overwrites the previous state.
    ''' </summary>
    Private Sub UpdateViewState()
        Me.UltraStatusBar1.Panels("Print").Enabled = AssetManifest.Current.ToDos.HasItems
        printGridTool.SharedProps.Enabled = AssetManifest.Current.ToDos.HasItems
        UpdateLookupValueView(AssetManifest.Current.ToDos.CanChangeLookupValue)
        UpdateNoToDosView()
    End Sub

    ''' <summary>
    ''' The ID box and its caption are enabled together. The status line shows whether the screen
    ''' waits for an ID or for items to be processed.
    ''' </summary>
    Private Sub UpdateLookupValueView(bCanChange As Boolean)
        Me.IDLookupTextBox.Enabled = bCanChange
        Me.LookupIDLable.Enabled = bCanChange

        If bCanChange Then
            Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("waiting_for_input") & "..."
        Else
            Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("process_items") & "...."
        End If
    End Sub


    ''' <summary>
    ''' A change in the processed flag can switch the overlay between the item grid and the submit
    ''' link, so the whole view state is refreshed.
    ''' </summary>
    Private Sub ToDos_AllItemsProcessedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateViewState()
    End Sub

    Private Sub ToDos_CanChangeLookupValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateLookupValueView(AssetManifest.Current.ToDos.CanChangeLookupValue())
    End Sub


    Private Sub ToDos_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "LookupValue"
                Me.IDLookupTextBox.Text = AssetManifest.Current.ToDos.LookupValue
                Return
            Case "ToDoItems"
                ToDoGrid.DataSource = AssetManifest.Current.ToDos.ToDoItems

                If AssetManifest.Current.ToDos.HasItems Then
                    ' Counts the rows of the first table only. For example, a table with 5 rows
                    ' gives the "blank_items_found" resource formatted with 5.
                    Dim noOfItems = AssetManifest.Current.ToDos.ToDoItems.Tables(0).Rows().Count

                    Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("blank_items_found", noOfItems)
                Else
                    Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("no_items_associated_with_this_id")

                End If
                UpdateViewState()
                Return
        End Select
    End Sub


    ''' <summary>
    ''' Clearing goes through the model, so the grid and overlay update through the PropertyChanged
    ''' handler rather than being reset here.
    ''' </summary>
    Private Sub Clear()
        AssetManifest.Current.ToDos.Clear()
    End Sub


    Private Sub ToDoGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ToDoGrid.InitializeLayout
        Dim band As UltraGridBand = e.Layout.Bands(0)

        e.Layout.Override.CellClickAction = CellClickAction.RowSelect

        Dim viewColumns = ZenneRixData.GetClientSettings.ToDo.ViewColumns

        ' A missing or empty setting falls back to the default list below. Each entry has the form
        ' "Column AS Caption", and the asset name from the profile settings is used in the first
        ' caption.
        If viewColumns Is Nothing OrElse viewColumns.Length <= 0 Then
            viewColumns = New List(Of String) From {
                "AssetID AS [" & ZenneRixData.GetProfileSettings.SpeedConsole.AssetName & " #]",
                "HStatus AS Status",
                "OwnerName AS [Owner Full Name]",
                "HDate AS [Last Scan Date]",
                "Carrier",
                "CurrentLocation AS [Current Location]",
                "IntraUsername AS [Last Scan By]"
            }.ToArray
        End If

        ' The entries are joined with commas before parsing. For example, the default list becomes
        ' "AssetID AS [Asset #],HStatus AS Status,...".
        Dim lColumnProperties = Elvetix.Core.DataBaseColumnProperties.GetColumnProperties(String.Join(",", viewColumns))

        Dim lExclusionList As New List(Of UltraGridColumn)
        For Each lBandColumn In band.Columns
            If lBandColumn.IsBound Then
                Dim lDefinedColumn As Elvetix.Core.DataBaseColumnProperties = Nothing
                Try
                    ' SingleOrDefault throws if two parsed entries match the same key. In that
                    ' case the method returns at once, which leaves the remaining columns
                    ' unconfigured and skips the auto-resize.
                    lDefinedColumn = lColumnProperties.SingleOrDefault(Function(c As Elvetix.Core.DataBaseColumnProperties) String.Equals(c.ColumnName, lBandColumn.Key, StringComparison.OrdinalIgnoreCase))
                Catch ex As Exception
                    Return
                End Try
                ' Any bound column missing from the configured list is hidden.
                If lDefinedColumn Is Nothing Then
                    lBandColumn.Hidden = True
                Else
                    lBandColumn.Hidden = False
                    If String.Equals(lBandColumn.Key, "AssetID", StringComparison.OrdinalIgnoreCase) Then
                        lBandColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.URL
                    End If

                    If lBandColumn.DataType.Equals(GetType(Date)) Then
                        lBandColumn.Format = ZenneRixUiHelper.DefaultDateTimeFormat
                    End If
                    ' A renamed entry such as "HStatus AS Status" replaces the header caption with
                    ' the text after AS.
                    If lDefinedColumn.IsColumnRenamed Then
                        lBandColumn.Header.Caption = lDefinedColumn.RenamedColumnName

                    End If

                    lBandColumn.CellActivation = Activation.NoEdit


                    ' The position follows the list order. With the default list, AssetID gets
                    ' position 0, HStatus 1 and OwnerName 2.
                    lBandColumn.Header.VisiblePosition = lColumnProperties.IndexOf(lDefinedColumn)
                End If

            Else
                lExclusionList.Add(lBandColumn)
            End If
        Next

        ' Widths are sized from the rows currently visible, not from all rows.
        band.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)
    End Sub

    ''' <summary>
    ''' Overlay label that covers the grid. UpdateNoToDosView creates it on first use.
    ''' </summary>
    Dim lblNoTodos As UltraFormattedLinkLabel

    ''' <summary>
    ''' Keeps the label one pixel inside the grid's border. For a grid at (10,40) with size 300x200,
    ''' the label lands at (11,41) with size 298x198.
    ''' </summary>
    Private Sub ResizeNoToDosView()
        If lblNoTodos IsNot Nothing Then
            lblNoTodos.Size = New Size(Me.ToDoGrid.Size.Width - 2, Me.ToDoGrid.Size.Height - 2)
            lblNoTodos.Location = New Point(Me.ToDoGrid.Location.X + 1, Me.ToDoGrid.Location.Y + 1)

        End If
    End Sub


    ''' <summary>
    ''' Creates the overlay once and then picks one of three states. With no items it asks for an ID
    ''' and offers a search link. When all items are processed it offers a submit link. Otherwise it
    ''' hides the overlay to reveal the grid.
    ''' </summary>
    Public Sub UpdateNoToDosView()
        If lblNoTodos Is Nothing Then
            lblNoTodos = New UltraFormattedLinkLabel
            lblNoTodos.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
            lblNoTodos.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
            lblNoTodos.Appearance.FontData.SizeInPoints = 22.0
            Me.Controls.Add(lblNoTodos)
            lblNoTodos.BringToFront()
            ' A click on a link raises both LinkClicked and MouseClick. The _bIgnoreToDoLabelClick
            ' flag lets the two handlers tell these apart.
            AddHandler lblNoTodos.MouseClick, AddressOf lblNoTodos_Click
            AddHandler lblNoTodos.LinkClicked, AddressOf lblNoTodos_LinkClicked
            ' Anchoring to all four sides makes the label follow the control's resizes along with
            ' the grid.
            lblNoTodos.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom
            lblNoTodos.Hide()
        End If
        Dim linkMarkup As String

        If Not AssetManifest.Current.ToDos.HasItems Then
            ' The link target is the localized caption itself. lblNoTodos_LinkClicked acts on it
            ' only when it equals the localized "search" or "submit" caption, ignoring case.
            linkMarkup = String.Format("<a href=""{0}"">{0}</a>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("search"))
            lblNoTodos.Value = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("todo_please_enter_id", ZenneRixData.GetClientSettings.ToDo.ScreenName, linkMarkup)
            Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("waiting_for_input") & "..."
            lblNoTodos.Show()
            ResizeNoToDosView()

        ElseIf AssetManifest.Current.ToDos.AreAllItemsProcessed Then
            ' Unlike the empty case, the submit link is appended after the localized text instead
            ' of being formatted into it.
            linkMarkup = String.Format("<a href=""{0}"">{0}</a>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("submit"))
            lblNoTodos.Value = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("todo_all_items_processed") & linkMarkup
            Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("submit_the_manifest")
            lblNoTodos.Show()
            ResizeNoToDosView()
        Else
            If lblNoTodos IsNot Nothing Then
                lblNoTodos.Hide()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Set when a link is clicked, so that the next MouseClick on the label skips focusing the ID
    ''' box once. That MouseClick then clears the flag.
    ''' </summary>
    Dim _bIgnoreToDoLabelClick As Boolean = False
    Private Sub lblNoTodos_LinkClicked(sender As Object, e As Infragistics.Win.FormattedLinkLabel.LinkClickedEventArgs)
        _bIgnoreToDoLabelClick = True
        ' LinkRef holds the localized caption written into the href by UpdateNoToDosView, so it is
        ' compared with the same localized strings.
        If String.Equals(e.LinkRef, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("search"), StringComparison.OrdinalIgnoreCase) Then
            IntraRuntimeHelper.ShowSearchDialog(Me)

        ElseIf String.Equals(e.LinkRef, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("submit"), StringComparison.OrdinalIgnoreCase) Then
            AssetManifest.Current.Submit()

        End If
    End Sub

    ''' <summary>
    ''' A click on the label outside a link sends focus back to the ID box, ready for the next scan.
    ''' </summary>
    Private Sub lblNoTodos_Click(sender As Object, e As MouseEventArgs)
        If _bIgnoreToDoLabelClick Then
            _bIgnoreToDoLabelClick = False
        Else
            Me.IDLookupTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter always runs the lookup; with blank text this only clears the box. Tab runs the lookup
    ''' only when the text is not blank and then consumes the key, so focus stays in the box. A
    ''' blank Tab moves focus as usual. Escape clears the item data in the model.
    ''' </summary>
    Private Sub IDLookupTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IDLookupTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PerformToDoListLookup()
        ElseIf e.KeyCode = Keys.Tab Then

            If Not String.IsNullOrEmpty(Me.IDLookupTextBox.Text.Trim()) Then
                PerformToDoListLookup()
                e.Handled = True
            Else
                e.Handled = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            AssetManifest.Current.ToDos.ToDoItems = Nothing
            e.Handled = True
        ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso e.KeyCode = Keys.F6 Then
        ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso e.KeyCode = Keys.C Then
        End If

    End Sub


    ''' <summary>
    ''' The label is anchored, but it is also resized here so the one-pixel inset stays exact.
    ''' </summary>
    Private Sub ToDoControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeNoToDosView()
    End Sub

    Private Sub PerformToDoListLookup()
        If String.IsNullOrEmpty(Me.IDLookupTextBox.Text.Trim()) Then
            Me.IDLookupTextBox.Clear()
        Else
            Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("todo_performing_id_lookup") + "..."
            AssetManifest.Current.ToDos.ToDosProcessed = False
            AssetManifest.Current.ToDos.LookupValue = Me.IDLookupTextBox.Text

            If Not AssetManifest.Current.ToDos.ToDosProcessed Then
                AssetManifest.Current.ToDos.LookupValue = String.Empty
                Status = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("invalid_id")
                InvalidIdTimer.Enabled = True
            End If
        End If
    End Sub

    Private Sub InvalidIdTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvalidIdTimer.Tick

    End Sub

    ''' <summary>
    ''' Reacts to left clicks only. GetClickedLinkCell returns a cell only when a link cell was
    ''' clicked, and only the AssetID column opens the details dialog, using the cell's text as the
    ''' ID.
    ''' </summary>
    Private Sub ToDoGrid_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles ToDoGrid.ClickCell
        If System.Windows.Forms.Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then

            Dim cell = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetClickedLinkCell(DirectCast(sender, UltraGrid))
            If cell IsNot Nothing Then

                If String.Equals(cell.Column.Key, "AssetID", StringComparison.OrdinalIgnoreCase) Then
                    IntraRuntimeHelper.ShowAssetDetailsDialog(Me, cell.Text, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backed by the status bar's "Status" panel. The setter refreshes the bar at once, so messages
    ''' appear even while a lookup runs on the UI thread.
    ''' </summary>
    Public Property Status As String
        Get
            Return UltraStatusBar1.Panels("Status").Text
        End Get
        Set(value As String)
            UltraStatusBar1.Panels("Status").Text = value
            UltraStatusBar1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Only the panel keyed "Print" triggers an action here.
    ''' </summary>
    Private Sub UltraStatusBar1_ButtonClick(sender As Object, e As Infragistics.Win.UltraWinStatusBar.PanelEventArgs) Handles UltraStatusBar1.ButtonClick
        If String.Equals(e.Panel.Key, "Print", StringComparison.OrdinalIgnoreCase) Then
            PrintToDoGrid()
        End If
    End Sub

    ''' <summary>
    ''' Context menu tools built by SetupContextMenu. They are Nothing until the constructor has
    ''' called it.
    ''' </summary>
    Dim toDoGridContextMenu As PopupMenuTool
    Dim printGridTool As ButtonTool
    Dim addItemToManifest As ButtonTool
    Private Sub SetupContextMenu()
        toDoGridContextMenu = New PopupMenuTool("ToDoGridContextMenu")
        Me.UltraToolbarsManager1.Tools.Add(toDoGridContextMenu)
        addItemToManifest = New ButtonTool("AddToDoToManifest")
        addItemToManifest.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("add_to_manifest")
        addItemToManifest.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{mao-add-circle}", 16, 16, System.Drawing.Color.Green, System.Drawing.Color.White)
        If ZenneRixData.GetClientSettings.ToDo.ToDoAllowAddToManifestEnabled Then
            Me.UltraToolbarsManager1.Tools.Add(addItemToManifest)
            toDoGridContextMenu.Tools.AddTool(addItemToManifest.Key)
        End If

        printGridTool = New ButtonTool("PrintToDoList")
        printGridTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("print_todo_list")
        printGridTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small
        Me.UltraToolbarsManager1.Tools.Add(printGridTool)
        ' IsFirstInGroup puts a separator above the print item when the add item is present.
        toDoGridContextMenu.Tools.AddTool(printGridTool.Key).InstanceProps.IsFirstInGroup = True
    End Sub

    Private Sub PrintToDoGrid()
        If String.IsNullOrEmpty(ZenneRixData.GetClientSettings.ToDo.PrinterName) OrElse Not DoesPrinterExist(ZenneRixData.GetClientSettings.ToDo.PrinterName) Then
            Using printerPrompt As New System.Windows.Forms.PrintDialog
                Dim defaultPrinterName = ZenneRixData.GetClientSettings.Sort.LabelPrinter

                If String.IsNullOrEmpty(defaultPrinterName) Then
                    defaultPrinterName = ZenneRixData.GetClientSettings.Receive.LabelPrinter
                End If

                If Not String.IsNullOrEmpty(defaultPrinterName) Then
                    printerPrompt.PrinterSettings.PrinterName = defaultPrinterName
                End If


                If printerPrompt.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Saving the choice lets later prints skip the dialog for as long as that
                    ' printer stays valid.
                    ZenneRixData.GetClientSettings.ToDo.PrinterName = printerPrompt.PrinterSettings.PrinterName
                Else
                    Return
                End If
            End Using
        End If

        If AssetManifest.Current.ToDos.HasItems Then
            Try
                With UltraGridPrintDocument1

                    .PrinterSettings.PrinterName = ZenneRixData.GetClientSettings.ToDo.PrinterName


                    .Grid = Me.ToDoGrid
                    ' Margins are in hundredths of an inch, as PageSettings uses them.
                    .DefaultPageSettings.Margins.Bottom = 10
                    .DefaultPageSettings.Margins.Left = 15
                    .DefaultPageSettings.Margins.Top = 5
                    .DefaultPageSettings.Margins.Right = 15

                    ' The current status text becomes the page header, so the printout carries the
                    ' same message as the screen.
                    .Header.TextLeft = Status

                    .PrintColorStyle = Infragistics.Win.ColorRenderMode.GrayScale
                    ' All columns are scaled to fit on one page width, in portrait and grayscale.
                    .FitWidthToPages = 1

                    Dim no As Integer = 0
                    For Each lColumn In Me.ToDoGrid.DisplayLayout.Bands(0).Columns
                        If Not (lColumn.Hidden) Then
                            no += 1
                        End If
                    Next
                    .DefaultPageSettings.Landscape = False

                    .Print()
                End With
            Catch ex As Exception
                ' Any printing failure is reported through LoggingHandler and does not propagate
                ' to the caller.
                LoggingHandler.DisplayAndHandleError(ex, "An error occurred printing the To-Do List.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' PrinterSettings.IsValid is true only when the assigned name matches an installed printer.
    ''' </summary>
    Private Shared Function DoesPrinterExist(ByVal printerName As String) As Boolean
        Dim printer As New Drawing.Printing.PrinterSettings
        printer.PrinterName = printerName
        Return printer.IsValid
    End Function


    ''' <summary>
    ''' Tools are told apart by key. Both tool fields are set in the constructor, so the Case
    ''' expressions never read Nothing.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim toolKey As String = e.Tool.Key

        Select Case toolKey
            Case printGridTool.Key
                PrintToDoGrid()
            Case addItemToManifest.Key
                AddCurrentAssetToManifest()


        End Select
    End Sub

    ''' <summary>
    ''' Acts only on an active data row and does nothing otherwise. The model names the column that
    ''' holds the asset ID, and Convert.ToString turns a DBNull cell into an empty string before it
    ''' is assigned to AssetId and AddAsset is called.
    ''' </summary>
    Private Sub AddCurrentAssetToManifest()
        If ToDoGrid.ActiveRow IsNot Nothing AndAlso ToDoGrid.ActiveRow.IsDataRow() Then
            Dim assetIdColumn = AssetManifest.Current.ToDos.GetAssetMatchColumn
            AssetManifest.Current.AssetId = Convert.ToString(ToDoGrid.ActiveRow.Cells(assetIdColumn).Value)
            AssetManifest.Current.AddAsset()
        End If
    End Sub

    ''' <summary>
    ''' Any open popup is closed first. On a right-click, a row that is not already selected
    ''' replaces the current selection and becomes the active row, so the menu's add item acts on
    ''' the row under the pointer. The menu still opens off a data row, but with the add item
    ''' disabled.
    ''' </summary>
    Private Sub ToDoGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToDoGrid.MouseUp
        toDoGridContextMenu.ClosePopup()
        Dim grid As UltraGrid = DirectCast(sender, UltraGrid)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim activeRow As UltraGridRow = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetLastEnteredRow(grid)
            Dim validRightClick As Boolean = activeRow IsNot Nothing AndAlso activeRow.IsDataRow

            If validRightClick Then
                If Not activeRow.Selected Then
                    grid.Selected.Rows.Clear()
                    grid.Selected.Cells.Clear()
                    grid.ActiveRow = Nothing
                    grid.Refresh()
                End If

                grid.ActiveRow = activeRow
            End If

            printGridTool.SharedProps.Enabled = AssetManifest.Current.ToDos.HasItems
            addItemToManifest.SharedProps.Enabled = validRightClick

            toDoGridContextMenu.ShowPopup(grid.PointToScreen(e.Location), grid)
        End If
    End Sub
End Class
