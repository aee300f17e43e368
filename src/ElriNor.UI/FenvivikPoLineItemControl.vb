' Shows the current purchase order's line items in a grid with two bands, the line items and a
' "Received" band of receipts, bound to the shared AssetManifest.Current.PurchaseOrder. The
' constructor binds the grid and subscribes to the manifest's PropertyChanged event. When
' PurchaseOrder changes, the handler first captures the grid's layout into _gridLayoutProperties
' and then rebinds. Rebinding raises InitializeLayout, which rebuilds the columns in code and then
' reapplies that captured layout. Arrow keys step the editable quantity, and clicking a manifest
' link in the receipt band runs the manifest report.
Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Reports
Imports TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.IntraLayoutManager
Imports ElriNor.DataModels
Imports ElriNor.Core

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Imports Intra.Resources.Core

Public Class FenvivikPoLineItemControl

    Dim _bInitialLayout As Boolean = True

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.gridLineItems.Text = "PO Line Items"
        ZenneRixUiHelper.ApplyControlTheme(Me.gridLineItems)

        ' New data-source columns start hidden, so only the columns that InitializeLayout
        ' explicitly unhides are shown, and any property added to the data model stays invisible
        ' until it is configured there.
        gridLineItems.DisplayLayout.NewColumnLoadStyle = NewColumnLoadStyle.Hide

        ' The subscription is made before the first binding. Through this delegate the manifest
        ' keeps a reference to the control until CleanupResources removes it.
        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        gridLineItems.DataSource = AssetManifest.Current.PurchaseOrder

        ' The grid is registered with the shared layout manager under GridID.Order, and
        ' InitializeLayout later looks it up by that same ID to apply the captured properties.
        Dim iGridControl As New IntraGridControl(GridID.Order, Me.gridLineItems)
        iGridControl.FriendlyName = ResourceValuesContext.Instance.GetString("po_line_item_grid")
        Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.Grids.Add(iGridControl)
    End Sub

    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
    End Sub

    Dim _gridContextMenu As PopupMenuTool
    Private Sub SetupContextMenu()
        _gridContextMenu = New PopupMenuTool("PoLine.ContextMenu")
        Me.UltraToolbarsManager1.SetContextMenuUltra(gridLineItems, _gridContextMenu.Key)
    End Sub

    ''' <summary>
    ''' Only a PurchaseOrder change rebinds the grid. The layout is captured before the new
    ''' DataSource is set because setting it raises InitializeLayout, which resets every column and
    ''' then reapplies _gridLayoutProperties. Capturing afterwards would record the reset layout
    ''' instead of the user's.
    ''' </summary>
    Private Sub AssetManifest_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Refresh the display of the Manifest given a View Model.
        If String.Equals(e.PropertyName, "PurchaseOrder") Then

            ' First, capture Grid Layout changes for the data grid before clearing it
            CaptureGridLayout()
            gridLineItems.DataSource = AssetManifest.Current.PurchaseOrder
        End If

    End Sub

    Private Sub gridLineItems_KeyDown(sender As Object, e As KeyEventArgs) Handles gridLineItems.KeyDown
        Dim myCell As UltraGridCell = Me.gridLineItems.ActiveCell

        If myCell Is Nothing Then Exit Sub

        If String.Equals(myCell.Column.Key, "quantity", StringComparison.OrdinalIgnoreCase) AndAlso myCell.IsInEditMode Then

            Dim currentPoDetailValue As Double = System.Convert.ToDouble(myCell.Value)

            Select Case e.KeyCode
                Case Keys.Down
                    ' At one or below, the down key sets the value to zero.
                    Dim newValueDouble As Double
                    ' Marking the key handled keeps the grid from also processing the arrow key.
                    e.Handled = True

                    ' The value is floored at zero. For example, 3.0 becomes 2.0, 1.5 becomes 0.5,
                    ' and 1.0 or 0.4 become 0.0.
                    If currentPoDetailValue <= 1.0 Then
                        newValueDouble = 0.0
                    Else
                        newValueDouble = currentPoDetailValue - 1.0
                    End If

                    myCell.Value = newValueDouble

                Case Keys.Up

                    Dim newValueDouble As Double
                    ' Up has no upper bound and adds one to any value, so 0.5 becomes 1.5.
                    e.Handled = True

                    newValueDouble = currentPoDetailValue + 1.0
                    myCell.Value = newValueDouble
            End Select
        End If
    End Sub

    Private Sub gridLineItems_AfterExitEditMode(sender As Object, e As EventArgs) Handles gridLineItems.AfterExitEditMode

        Dim myCell As UltraGridCell = Me.gridLineItems.ActiveCell
        If myCell Is Nothing Then Exit Sub

        If String.Equals(myCell.Column.Key, "quantity", StringComparison.OrdinalIgnoreCase) Then
        End If
    End Sub

    ''' <summary>
    ''' MouseButtons is the current mouse state of the control. The report runs only for a left
    ''' click on a ManifestID cell when GetClickedLinkCell returns a cell.
    ''' </summary>
    Private Sub gridLineItems_ClickCell(sender As Object, e As ClickCellEventArgs) Handles gridLineItems.ClickCell
        ' A left click on a ManifestID link runs the Manifest report for that manifest.
        If MouseButtons = Windows.Forms.MouseButtons.Left AndAlso
            String.Equals(e.Cell.Column.Key,
                               "ManifestID", StringComparison.OrdinalIgnoreCase) AndAlso
                GetClickedLinkCell(DirectCast(sender, UltraGrid)) IsNot Nothing Then
            Dim manifestId As String =
                            Convert.ToString(e.Cell.Value)
            ' Both settings are read per AssetManifest.Current.Mode. The report ID is nullable and
            ' is passed to RunManifestReport as it stands, together with the cell's value as text.
            Dim alternateManifestReportId As Integer? =
                                ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).AlternateManifestReportId
            Dim ExportType As ReportExportFormatType =
                                ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode).ManifestReportFormat
            AssetManifest.RunManifestReport(alternateManifestReportId, "Manifest Report", ExportType, manifestId, True)
        End If

    End Sub

    ''' <summary>
    ''' Each column is found by key and configured, and it takes its VisiblePosition from a running
    ''' counter. The on-screen order therefore follows the order of the blocks below.
    ''' </summary>
    Private Sub gridLineItems_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles gridLineItems.InitializeLayout
        ' The reason so many properties are set in code is because setting up a designer seems to bork the .designer.vb file
        ' resulting in code that won't compile on the next rebuild (the headers are left behind).

        ' Designer caption change also makes having an explicit caption as a const harder (which could cause code to break)
        ' It also makes sense in code for translation purposes.

        ' Step 1. Get the bands to operate on
        Dim myBand As UltraGridBand
        ' The line-item band key is the PurchaseOrder type's name, so renaming that type changes
        ' the key this lookup uses.
        myBand = e.Layout.Bands(GetType(PurchaseOrder).Name)
        Dim receivedBand As UltraGridBand = e.Layout.Bands("Received")
        myBand.Hidden = False
        receivedBand.Hidden = False

        e.Layout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
        ' Row selection is the band-wide default, and the Updated and Quantity columns override it
        ' so that they can be edited.
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect

        ' Disable column chooser
        e.Layout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.False

        ' Hide the Expansion Indicator
        e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Never

        ' We'll set most columns, so set this setting first so our setting of width values
        ' hold when the Designer splashes values into the .designer.vb file
        e.Layout.Override.AllowColSizing = AllowColSizing.Free

        ' Keep track of Visible Position
        Dim columnCount As Integer = 0

        Dim column As UltraGridColumn = Nothing

        ' Flag column
        column = myBand.Columns.Item("Updated")
        ' The flag column is a checkbox column with an empty header. The header checkbox set below
        ' is shown at all times.
        column.Hidden = False
        column.CellClickAction = CellClickAction.Edit
        column.CellActivation = Activation.AllowEdit
        column.Header.Caption = ""
        column.Header.VisiblePosition = columnCount
        column.Style = ColumnStyle.CheckBox

        ' Set column width and hide resize
        column.Width = 30
        ' With the minimum and maximum widths equal to the width, the column stays at 30 pixels
        ' and cannot be resized.
        column.MinWidth = column.Width
        column.MaxWidth = column.Width

        column.Header.CheckBoxVisibility = Infragistics.Win.UltraWinGrid.HeaderCheckBoxVisibility.Always
        columnCount += 1

        ' Quantity column
        column = myBand.Columns.Item("Quantity")
        column.Hidden = False
        column.CellClickAction = CellClickAction.Edit
        column.CellActivation = Activation.AllowEdit
        column.ButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
        ' A client setting chooses between a spin-button editor and a plain positive-double editor
        ' for the quantity.
        If ZenneRixData.GetClientSettings.Main.PoQuantityEditButtonEnabled Then
            column.Style = ColumnStyle.DoubleWithSpin
        Else
            column.Style = ColumnStyle.DoublePositive
        End If
        ' This replaces the Edit action set above, so clicking a quantity cell selects its text
        ' and typing replaces the value.
        column.CellClickAction = CellClickAction.EditAndSelectText

        column.Header.Caption = "Qty"
        column.Header.VisiblePosition = columnCount

        ' Set column width
        column.Width = 50
        ' Excluded columns do not appear in the column chooser, so a user cannot show or hide them
        ' through it.
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Item Line Number
        column = myBand.Columns.Item("LineNumber")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Line #"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Stock #
        column = myBand.Columns.Item("VendorItemId")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Stock #"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Quantity Ordered #
        column = myBand.Columns.Item("QuantityOrdered")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Qty Ordered"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Unit
        column = myBand.Columns.Item("UnitOfMeasure")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Unit"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Unit Price
        column = myBand.Columns.Item("UnitPrice")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Unit Price"
        ' The "c" format shows the unit price as currency in the current culture.
        column.Format = "c"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Description
        column = myBand.Columns.Item("Description")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Description"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Vendor
        column = myBand.Columns.Item("VendorName")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Vendor"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' CAM
        column = myBand.Columns.Item("IsCam")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "CAM"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("BusinessUnit")
        ' The business unit, delivery location and item type columns are hidden but still get
        ' positions. Because they are excluded from the chooser, only code can show them.
        column.Hidden = True
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Business Unit"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("DeliveryLocationId")
        column.Hidden = True
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Delivery Location"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("ItemType")
        column.Hidden = True
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Item Type"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("DeliveryComment")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Delivery Comment"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("BuyerName")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Buyer Name"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = myBand.Columns.Item("DefaultCostCenter")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Cost Center"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Re-init the counter
        columnCount = 0

        ' Set the Receipt Band
        column = receivedBand.Columns.Item("Quantity_Received")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Qty"
        ' The counter was reset to zero, so the receipt band's positions start from zero on their
        ' own, independent of the line-item band.
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = receivedBand.Columns.Item("DateReceived")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Date"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        column.Style = ColumnStyle.DateTimeWithoutDropDown
        columnCount += 1

        column = receivedBand.Columns.Item("Receipt_ID")
        column.Hidden = False
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Receipt ID"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        column = receivedBand.Columns.Item("ManifestID")
        column.Hidden = False
        ' URL style shows the manifest ID as a link, which the click handler depends on.
        column.Style = ColumnStyle.URL
        column.CellActivation = Activation.NoEdit
        column.Header.Caption = "Manifest ID"
        column.Header.VisiblePosition = columnCount
        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        columnCount += 1

        ' Performs auto-resize of columns to fit within the visible area
        myBand.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)
        receivedBand.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)


        ' Set quantity to a reasonable width so it opens with no scroll bar
        myBand.Columns("Quantity").Width = 70
        ' Both quantity widths are set to 70 after the auto-resize so that it cannot overwrite
        ' them.
        receivedBand.Columns("Quantity_Received").Width = 70

        ' Adjust the layouts
        If Not _gridLayoutProperties Is Nothing Then
            ' The captured layout is applied last so the user's saved layout takes precedence over
            ' the coded defaults. It is Nothing on the first load and after ClearGridLayout.
            Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager.Grids(GridID.Order).ApplyProperties(_gridLayoutProperties)
        End If

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim key As String = e.Tool.Key
    End Sub

    ''' <summary>
    ''' This field holds the layout captured before the last rebinding, and InitializeLayout
    ''' reapplies it whenever it is not Nothing.
    ''' </summary>
    Dim _gridLayoutProperties As IntraGridProperties

    ''' <summary>
    ''' Clearing the captured layout makes the next InitializeLayout keep only the coded column
    ''' defaults.
    ''' </summary>
    Public Sub ClearGridLayout()
        _gridLayoutProperties = Nothing
    End Sub

    ''' <summary>
    ''' A new wrapper is built around the same grid under GridID.Order, and it captures the grid's
    ''' current properties.
    ''' </summary>
    Private Sub CaptureGridLayout()
        Dim gridControl As IntraGridControl
        gridControl = New IntraGridControl(GridID.Order, Me.gridLineItems)
        _gridLayoutProperties = gridControl.CaptureProperties
    End Sub

End Class
