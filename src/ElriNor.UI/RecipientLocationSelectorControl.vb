' A user control that lists recipients and locations in a filterable, grouped grid and lets the
' user print labels for the chosen rows. Rows come from one of two sources. The full list is bound
' until a service query has run; after that, the result of a query built from the grid's filter
' row is bound. Enter in the filter row, the alphabet links and Load all go through
' LoadRecipsDynamically. That method saves the grid layout, queries, rebinds through RefreshData
' and then restores the layout. The printer choice is held in a Shared field, so every instance
' uses the same printer.
Option Strict On
Imports Elvetix.Desktop.Core
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Contracts.Services
Imports Elvetix.Contracts.Data.Search
Imports Intra.Resources.Core
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports Elvetix.Core
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Labels
Imports ElriNor.CSharp
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Core.Win.UI
Imports GalnoRel
Imports Infragistics.Win

Public Class RecipientLocationSelectorControl

#Region " Private members "
    ''' <summary>
    ''' Created in code rather than by the designer; it owns the right-click popup and its tools,
    ''' and its ToolClick goes to toolbarsManager_ToolClick.
    ''' </summary>
    Private toolbarsManager As UltraToolbarsManager
#End Region

#Region " Construction and destruction "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        toolbarsManager = New UltraToolbarsManager()
        AddHandler toolbarsManager.ToolClick, AddressOf toolbarsManager_ToolClick

        ' Everything below runs only at run time, so in the designer recipLocTypeValueList,
        ' pbWaitImage and the context menu stay Nothing.
        If Not TalriTia.Core.Utils.VSHelper.IsInDesignMode Then
            Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(nameStartsWithLabel)
            pbWaitImage = New PictureBox
            pbWaitImage.Visible = False
            Me.Controls.Add(pbWaitImage)
            ' Each link in this formatted text carries a LinkRef that
            ' nameStartLinkLabel_LinkClicked turns into a FullName filter.
            nameStartsWithLabel.Value = DynamicRecipientLoader.GetAlphabetHtml()

            ZenneRixUiHelper.SetupGridSharedDisplayLayout(ugRecipLoc)

            ' Maps the stored type value 0 or 1 to a captioned icon. InitializeLayout attaches
            ' this list to the Dynamic column, so it must exist before any data is bound.
            recipLocTypeValueList = New ValueList()
            recipLocTypeValueList.ValueListItems.Add(0, ResourceValuesContext.Instance.GetString("place")).Appearance.Image = SharedResourceHelper.Recip_Place_Dark_HighContrast_Small
            recipLocTypeValueList.ValueListItems.Add(1, ResourceValuesContext.Instance.GetString("person")).Appearance.Image = SharedResourceHelper.Recip_Person_Dark_HighContrast_Small
            recipLocTypeValueList.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture

            ' Off by default; a caller that wants on-demand queries must set it before Load fires.
            LazyLoadEnabled = False

            SetupContextMenu()
        End If
    End Sub

#End Region

#Region " Grid context and label printing "
    Private recipGridContextMenu As PopupMenuTool
    Private printLabelsTool As ButtonTool
    Private printerSelectionTool As PopupMenuTool
    ''' <summary>
    ''' Shared across all instances. It is filled with the default printer the first time
    ''' SetupContextMenu finds it empty.
    ''' </summary>
    Private Shared PrinterName As String = Nothing
    Public Sub SetupContextMenu()

        recipGridContextMenu = New PopupMenuTool("RecipLog.PopupMenu")
        printLabelsTool = New ButtonTool("PrintLabels")
        printLabelsTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("print_labels")
        printLabelsTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.LabelPrinter_Dark_Small

        printerSelectionTool = New PopupMenuTool("PrinterSelection")
        printerSelectionTool.SharedProps.Caption = ResourceValuesContext.Instance.GetString("printer")

        ' The root tools must be registered with the manager before the menus can add them by key.
        toolbarsManager.Tools.AddRange(New ToolBase() {recipGridContextMenu, printLabelsTool, printerSelectionTool})
        recipGridContextMenu.Tools.AddTool(printerSelectionTool.Key)
        recipGridContextMenu.Tools.AddTool(printLabelsTool.Key)

        If String.IsNullOrEmpty(PrinterName) Then
            Dim printSettings As New System.Drawing.Printing.PrinterSettings()
            PrinterName = printSettings.PrinterName
        End If

        'Build list of available printers
        For Each cur As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' The GUID keeps each key unique whatever the printer name contains. The "Printer."
            ' prefix is what ToolClick tests for, and the real name lives in Tag. The parent key
            ' "PrinterSelection" does not start with "Printer.", so it is not mistaken for a
            ' printer.
            Dim printerTool As New StateButtonTool("Printer." & System.Guid.NewGuid().ToString())
            printerTool.SharedProps.Tag = cur
            printerTool.SharedProps.Caption = cur
            printerTool.MenuDisplayStyle = StateButtonMenuDisplayStyle.DisplayCheckmark
            toolbarsManager.Tools.Add(printerTool)
            printerSelectionTool.Tools.AddTool(printerTool.Key)
        Next
        UpdateSelectedPrinter()
    End Sub

    ''' <summary>
    ''' Checks only the tool whose Tag equals PrinterName exactly, case-sensitively; if the stored
    ''' name matches no installed printer, nothing is checked.
    ''' </summary>
    Private Sub UpdateSelectedPrinter()

        For Each printerTool As StateButtonTool In printerSelectionTool.Tools

            Dim cur As String = System.Convert.ToString(printerTool.SharedProps.Tag)
            printerTool.Checked = String.Equals(PrinterName, cur)

        Next

    End Sub
#End Region

#Region " Display data if not already initialized "
    ''' <summary>
    ''' When True, the Load handler and Enter in the filter row query the service, and the grid
    ''' paints a hint while no query has returned rows.
    ''' </summary>
    Public Property LazyLoadEnabled As Boolean

    Public Sub AssignData()
        RefreshData()
    End Sub

    Private _allowPrinting As Boolean = False
    ''' <summary>
    ''' The setter changes the live grid at once, and InitializeLayout applies the same rule on
    ''' every rebind. Extended allows several rows to be chosen for batch printing, and the
    ''' right-click menu appears only while this is True.
    ''' </summary>
    Public Property AllowPrinting() As Boolean
        Get
            Return _allowPrinting
        End Get
        Set(ByVal value As Boolean)
            _allowPrinting = value
            If value Then
                Me.ugRecipLoc.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
            Else
                Me.ugRecipLoc.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
            End If
        End Set
    End Property
#End Region

#Region " Save/restore grid column layout "
    ''' <summary>
    ''' Holds the latest GetFilteredRecipients result; Nothing means no query has run yet, which
    ''' makes RefreshData bind the full list.
    ''' </summary>
    Private dsDynamicRecips As DataSet = Nothing

#End Region

#Region " Display data "
    ''' <summary>
    ''' Binds only the first table of a query result. InitializeLayout casts the source to DataTable
    ''' and reads its DataSet, so both sources must be DataTables inside a DataSet.
    ''' </summary>
    Public Sub RefreshData()
        If dsDynamicRecips Is Nothing Then
            ugRecipLoc.DataSource = ZenneRixData.GetRecipients()
        Else
            ugRecipLoc.DataSource = dsDynamicRecips.Tables(0)
        End If

        RefreshLazyLoadMessageView()
    End Sub

    Private _bShowLazyLoadRecipMessage As Boolean = False
    ''' <summary>
    ''' Detaching first keeps the Paint handler from being attached twice. The hint shows when lazy
    ''' loading is on and either no query has run or the last one returned zero rows: for example,
    ''' LazyLoadEnabled True with an empty result gives True. Refresh is forced only when that state
    ''' flips; otherwise the hint would stay on screen or not appear until the next repaint.
    ''' </summary>
    Private Sub RefreshLazyLoadMessageView()
        With Me.ugRecipLoc
            RemoveHandler .Paint, AddressOf RecipientGrid_Paint
            Dim bPrev As Boolean = _bShowLazyLoadRecipMessage
            _bShowLazyLoadRecipMessage = LazyLoadEnabled AndAlso (dsDynamicRecips Is Nothing OrElse Not (dsDynamicRecips.Tables(0).Rows.Count > 0))
            If _bShowLazyLoadRecipMessage Then
                AddHandler .Paint, AddressOf RecipientGrid_Paint
            End If
            If bPrev <> _bShowLazyLoadRecipMessage Then
                .Refresh()
            End If
        End With
    End Sub
#End Region

#Region " UltraGrid event handlers "
    ''' <summary>
    ''' Set at the start of InitializeLayout, so the auto-size check there always sees True.
    ''' </summary>
    Private _bIsFirstDataLoad As Boolean = False

    Public Event CellDoubleClicked As EventHandler

    ''' <summary>
    ''' Returns only the first selected row, even in Extended mode, and ignores an active row that
    ''' is not selected.
    ''' </summary>
    Public ReadOnly Property SelectedRecipLoc As UltraGridRow
        Get
            If ugRecipLoc.Selected.Rows.Count > 0 Then
                Return ugRecipLoc.Selected.Rows(0)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The setter's match is case-insensitive, and the first matching data row wins; group-by rows
    ''' are skipped. If no row matches, the selection is left as it was. An empty string first
    ''' clears the selection, then still selects a row whose EmpID is empty or DBNull, because
    ''' Convert.ToString gives "" for these. Nothing matches no row.
    ''' </summary>
    Public Property SelectedEmpID As String
        Get
            Return If(SelectedRecipLoc Is Nothing, Nothing, SelectedRecipLoc.Cells("EmpID").Value.ToString())
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then
                ugRecipLoc.ActiveRow = Nothing
                ugRecipLoc.Selected.Rows.Clear()
            End If
            For Each Row As UltraGridRow In ugRecipLoc.Rows.All()
                If Row.IsDataRow Then
                    Dim empID As String = Convert.ToString(Row.GetCellValue("EmpID"))
                    If String.Equals(value, empID, StringComparison.OrdinalIgnoreCase) Then
                        ugRecipLoc.ActiveRow = Row
                        ugRecipLoc.Selected.Rows.Clear()
                        ugRecipLoc.Selected.Rows.Add(Row)
                        Return
                    End If
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property SelectedID As String
        Get
            Return If(SelectedRecipLoc Is Nothing, Nothing, SelectedRecipLoc.Cells("ID").Value.ToString())
        End Get
    End Property

    Public ReadOnly Property SelectedFullName As String
        Get
            Return If(SelectedRecipLoc Is Nothing, Nothing, SelectedRecipLoc.Cells("FullName").Value.ToString())
        End Get
    End Property

    ''' <summary>
    ''' Does nothing while there is no filter row, for example before any data has been bound.
    ''' </summary>
    Public Sub FocusRecipNameFilter()
        If ugRecipLoc.Rows.FilterRow IsNot Nothing Then
            ugRecipLoc.Rows.FilterRow.Cells("FullName").Activate()
            ugRecipLoc.PerformAction(UltraGridAction.EnterEditMode)
        End If
    End Sub

    Private recipLocTypeValueList As ValueList
    ''' <summary>
    ''' Runs on each rebind. It places FullName first, then one column per recipient variable
    ''' (RecipVar plus its Id, hidden when disabled), then Dynamic and EmailAddress. With two
    ''' variables the positions are FullName 1, variables 2 and 3, Dynamic 4, EmailAddress 5. Each
    ''' named column must exist in the table, because its ColumnName is read directly.
    ''' </summary>
    Private Sub ugRecipLoc_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugRecipLoc.InitializeLayout
        _bIsFirstDataLoad = True
        Dim grid As UltraGrid = CType(sender, UltraGrid)

        ' Column names come from the first table of the owning DataSet, not from the bound table
        ' itself.
        Dim dt As DataTable = DirectCast(grid.DataSource, DataTable).DataSet.Tables(0)

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        If AllowPrinting Then
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Else
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        End If
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.WithinBand
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

        Dim band As UltraGridBand = e.Layout.Bands(0)

        Dim columnPos As Int32 = 0

        Dim column As UltraGridColumn = Nothing
        column = band.Columns(dt.Columns("FullName").ColumnName)
        column.Header.Caption = ResourceValuesContext.Instance.GetString("fullname")
        column.Hidden = False
        columnPos += 1
        column.Header.VisiblePosition = columnPos

        Dim recipVars As Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetRecipVars()
        For Each Var As Vars.ElvetixVarDescription In recipVars
            column = band.Columns(dt.Columns("RecipVar" & Var.Id.ToString()).ColumnName)
            column.Hidden = Not Var.Enabled
            column.Header.Caption = Var.Name
            columnPos += 1
            column.Header.VisiblePosition = columnPos
        Next

        column = band.Columns(dt.Columns("Dynamic").ColumnName)
        column.Header.Caption = ResourceValuesContext.Instance.GetString("type")
        column.Hidden = False
        column.ValueList = recipLocTypeValueList
        column.Style = ColumnStyle.DropDownList
        columnPos += 1
        column.Header.VisiblePosition = columnPos
        ' Sorts descending and groups by type, so person rows (1) come before place rows (0). This
        ' grouping is why other code checks IsDataRow and IsGroupByRow.
        band.SortedColumns.Add(column, True, True)

        column = band.Columns(dt.Columns("EmailAddress").ColumnName)
        column.Header.Caption = ResourceValuesContext.Instance.GetString("email_address")
        column.Hidden = False
        columnPos += 1
        column.Header.VisiblePosition = columnPos

        e.Layout.Override.ColumnAutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.VisibleRows

        ' Auto-sizes only for 1 to 1999 rows: 150 rows are resized, while an empty grid or one
        ' with 2000 rows keeps its current widths.
        If _bIsFirstDataLoad AndAlso grid.DataSource IsNot Nothing Then
            Dim dv As DataView = dt.DefaultView
            If dv.Count > 0 AndAlso dv.Count < 2000 Then
                band.PerformAutoResizeColumns(True, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
            End If
        End If
    End Sub

    Private Sub ugRecipLoc_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles ugRecipLoc.DoubleClickCell
        ' A double-click in the filter row is editing, not a pick, so no event is raised.
        If (e.Cell.IsFilterRowCell) Then
            Return
        End If
        RaiseEvent CellDoubleClicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The steps run in this order: clear the hint flag, show the wait image, save the layout,
    ''' build clauses from the filter row plus any extra clauses, stop with a warning if there are
    ''' none, query, rebind, then restore the layout. Finally hides the wait image and resets the
    ''' cursor even on an early return or an exception, and the exception is rethrown unchanged.
    ''' </summary>
    Private Sub LoadRecipsDynamically(Optional addFilters As Elvetix.Contracts.Data.Recipient.RecipientFilterClause() = Nothing)

        Try
            _bShowLazyLoadRecipMessage = False
            DynamicRecipientLoader.ShowGridWaitImage(True, ugRecipLoc)
            Cursor.Current = Cursors.WaitCursor

            Using ms As New IO.MemoryStream()
                ' Saved before the rebind, because a new data source runs InitializeLayout, which
                ' resets captions, order and sorting; restoring keeps the user's sorting and
                ' filters.
                ugRecipLoc.DisplayLayout.Save(ms, PropertyCategories.Bands Or PropertyCategories.SortedColumns Or PropertyCategories.ColumnFilters)
                Dim filterList As List(Of RecipientFilterClause) = New List(Of RecipientFilterClause)(DynamicRecipientLoader.BuildRecipientFilter(ugRecipLoc))
                If addFilters IsNot Nothing AndAlso addFilters.Length > 0 Then
                    filterList.AddRange(addFilters)
                End If

                ' The list is never Nothing here, so only the count matters. Because the hint flag
                ' was cleared above, RefreshLazyLoadMessageView must run again to bring the hint
                ' back.
                If filterList Is Nothing OrElse filterList.Count <= 0 Then
                    MessageBox.Show(Me, "You must first specify filter conditions.",
                                    "Specify Filter Conditions",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    RefreshLazyLoadMessageView()
                    Return
                End If

                ' Filter that matches all recipients
                filterList.Add(New RecipientFilterClause(Recipient.RecipientFilterField.FullName, SearchComparisonType.NotEquals, "1"))


                ' Replaces any earlier result; RefreshData now binds its first table.
                dsDynamicRecips =
                    IntraDesktopServiceProxy.Instance.
                             Service.GetFilteredRecipients(filterList.ToArray())

                RefreshData()
                'Load column layout saved earlier
                ms.Seek(0, IO.SeekOrigin.Begin)
                ugRecipLoc.DisplayLayout.Load(ms, PropertyCategories.Bands Or PropertyCategories.SortedColumns Or PropertyCategories.ColumnFilters)

            End Using

        Catch ex As Exception
            Throw
        Finally
            DynamicRecipientLoader.ShowGridWaitImage(False, ugRecipLoc)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub RecipientGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ugRecipLoc.KeyDown
        Dim grid As UltraGrid = CType(sender, UltraGrid)

        ' Only Enter pressed in the filter row is handled. With lazy loading off, the grid's own
        ' local filtering applies.
        If grid.ActiveRow IsNot Nothing AndAlso grid.ActiveRow.IsFilterRow Then
            Dim filterCell As UltraGridFilterCell = CType(grid.ActiveCell, UltraGridFilterCell)
            Select Case (e.KeyCode)
                Case System.Windows.Forms.Keys.Enter
                    If (LazyLoadEnabled) Then
                        Me.LoadRecipsDynamically()
                        If grid.Rows.Count > 0 Then
                            ' Because rows are grouped by type, the first visible row may be a
                            ' group-by row.
                            grid.Rows.GetRowAtVisibleIndex(0).Activate()
                        End If
                    End If
            End Select
        End If
    End Sub
#End Region

#Region " Dynamic member loading "
    Private pbWaitImage As PictureBox

    ''' <summary>
    ''' Attached only while the hint is needed. The flag is tested again because
    ''' LoadRecipsDynamically clears it without detaching the handler. The text is centred in the
    ''' client area minus a 10-pixel top band; for a grid 400 pixels tall, the box starts 10 down
    ''' and is 390 high.
    ''' </summary>
    Private Sub RecipientGrid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If _bShowLazyLoadRecipMessage Then
            Dim message As String = "Input Search filters and then hit the 'Enter' key to do a Recipient/Location lookup."
            Dim control As Control = CType(sender, Control)
            Using stringFormat As New StringFormat()
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center

            Using font As New System.Drawing.Font("Calibri", 28, FontStyle.Bold)
                Dim useColor As System.Drawing.Color
                ' Black when the theme is in use, otherwise the system grey-text colour.
                If ZenneRixUiHelper.UseTheme Then
                    useColor = System.Drawing.Color.Black
                Else
                    useColor = System.Drawing.SystemColors.GrayText
                End If
                Using brush As New System.Drawing.SolidBrush(useColor)
                    Dim rect As Rectangle = control.ClientRectangle
                    Dim dY As Int32 = 10
                    rect = New Rectangle(rect.X, rect.Y + dY, rect.Width, rect.Height - dY)
                    e.Graphics.DrawString(message, font, brush, rect, stringFormat)
                End Using
            End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' LinkRef "#" clears the FullName filter and, when lazy loading is on, adds the numeric-start
    ''' clause as an extra filter. Any other link sets a StartsWith filter to the link text, which
    ''' BuildRecipientFilter then reads. The cell is activated and put into edit mode again at the
    ''' end, because a reload rebinds the grid. The text is selected so the user can type over it.
    ''' </summary>
    Private Sub nameStartLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As Infragistics.Win.FormattedLinkLabel.LinkClickedEventArgs) Handles nameStartsWithLabel.LinkClicked
        Dim grid As UltraGrid = Me.ugRecipLoc
        ' Assumes the filter row exists; without it this line throws.
        Dim filterCell As UltraGridFilterCell = CType(grid.Rows.FilterRow.Cells("FullName"), UltraGridFilterCell)
        grid.ActiveCell = filterCell
        grid.PerformAction(UltraGridAction.EnterEditMode)
        If e.LinkRef = "#" Then
            filterCell.Value = String.Empty

            If (LazyLoadEnabled) Then
                Me.LoadRecipsDynamically(DynamicRecipientLoader.BuildNameStartsWithNumericFilter())
            End If
        Else
            filterCell.Value = String.Empty
            filterCell.FilterOperator = FilterComparisionOperator.StartsWith
            filterCell.Value = e.LinkRef

            If (LazyLoadEnabled) Then
                Me.LoadRecipsDynamically()
            End If
        End If

        grid.ActiveCell = filterCell
        grid.PerformAction(UltraGridAction.EnterEditMode)
        filterCell.SelectAll()
    End Sub

    ''' <summary>
    ''' If the right-clicked row is neither active nor selected, the selection is cleared so the
    ''' menu acts on that row. A group-by row clears the selection but does not become active. The
    ''' menu opens only when at least one active or selected data row remains.
    ''' </summary>
    Private Sub RecipLogGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugRecipLoc.MouseUp
        If AllowPrinting Then
            Dim ugLog As UltraGrid = CType(sender, UltraGrid)
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim recipRow As UltraGridRow = UltraGridHelper.GetLastEnteredRow(ugLog)
                Dim bIsDataRow As Boolean = recipRow IsNot Nothing AndAlso recipRow.IsDataRow
                Dim bIsGroupByRow As Boolean = recipRow IsNot Nothing AndAlso recipRow.IsGroupByRow
                If recipRow IsNot Nothing AndAlso Not recipRow.IsActiveRow AndAlso Not recipRow.Selected Then
                    ugLog.Selected.Rows.Clear()
                End If
                If bIsDataRow Then
                    ugLog.ActiveRow = recipRow
                End If
                Dim rows As UltraGridRow() = UltraGridHelper.GetActiveAndSelectedDataRows(ugLog, True)
                If rows.Count > 0 Then
                    recipGridContextMenu.ShowPopup(ugLog.PointToScreen(e.Location), ugLog)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Print Labels prints one copy of the label chosen in the dialog for each active or selected
    ''' data row, in order. Each row's ListObject must be a DataRowView. Any other key with the
    ''' "Printer." prefix stores that tool's Tag as the shared printer and moves the checkmark to
    ''' it.
    ''' </summary>
    Private Sub toolbarsManager_ToolClick(ByVal sender As Object, ByVal Args As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs)
        If Args.Tool.Key = printLabelsTool.Key Then

            Using dialog As LabelDialog = New LabelDialog()
                dialog.StartPosition = FormStartPosition.CenterParent
                ZenneRixUiHelper.ApplyControlTheme(dialog)
                If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim selectedRows As UltraGridRow() = UltraGridHelper.GetActiveAndSelectedDataRows(ugRecipLoc, True)
                    LabelPrinter.PrinterName = PrinterName
                    LabelPrinter.NumCopies = 1
                    LabelPrinter.LoadLabel(dialog.LabelID.Value)
                    For Each row As UltraGridRow In selectedRows
                        LabelPrinter.PrintLabel(LabelPrinter.GetRecipientLabelValues(New Elvetix.Contracts.Data.Recipient.RecipientRecord(DirectCast(row.ListObject, DataRowView).Row)))
                    Next
                End If
            End Using
        Else
            If Args.Tool.Key.StartsWith("Printer.") Then
                PrinterName = System.Convert.ToString(Args.Tool.SharedProps.Tag)
                UpdateSelectedPrinter()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With lazy loading on, the first query adds a DynamicFlag clause, so the list of clauses is
    ''' never empty and the warning cannot appear here.
    ''' </summary>
    Private Sub RecipientLocationSelectorControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        If LazyLoadEnabled Then
            LoadRecipsDynamically(
                {
                  New Elvetix.Contracts.Data.Recipient.RecipientFilterClause(Recipient.RecipientFilterField.DynamicFlag, SearchComparisonType.NotEquals, "99")
                    }
                 )
        End If
    End Sub
#End Region


End Class
