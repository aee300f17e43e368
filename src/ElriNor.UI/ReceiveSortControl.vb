Imports Infragistics.Win.UltraWinToolbars
Imports ElriNor.Core
Imports ElriNor.DataModels

''' <summary>
''' The middle of the scan screen: the manifest grid (the items scanned so far) above the
''' recipient/location selector, with a splitter between them. In the sort screens (SortActivated)
''' the selector picks the destination of the items.
''' </summary>
Public Class ReceiveSortControl
    Inherits UserControl

    Friend WithEvents CurrentAssetGrid As New Infragistics.Win.UltraWinGrid.UltraGrid()
    Friend WithEvents UltraSplitter1 As New Infragistics.Win.Misc.UltraSplitter()
    Friend WithEvents RecipLocSelectionControl1 As New RecipLocSelectionControl()
    Friend WithEvents ReceiveSortToolbarsManager As New UltraToolbarsManager()

    Private _sortActivated As Boolean
    Private _splitterLocation As Integer = -1

    Public Sub New()
        SuspendLayout()
        RecipLocSelectionControl1.Dock = DockStyle.Fill
        RecipLocSelectionControl1.Name = "RecipLocSelectionControl1"
        UltraSplitter1.Dock = DockStyle.Top
        CurrentAssetGrid.Dock = DockStyle.Top
        CurrentAssetGrid.Height = 160
        CurrentAssetGrid.Name = "CurrentAssetGrid"
        ' Fill first, so the top-docked grid and splitter take their room before it.
        Controls.AddRange(New Control() {RecipLocSelectionControl1, UltraSplitter1, CurrentAssetGrid})
        Size = New Size(832, 333)
        ResumeLayout(False)

        If TalriTia.Core.Utils.VSHelper.IsInDesignMode Then Return
        Font = GlobalLibrary.UserFont
        CurrentAssetGrid.DataSource = AssetManifest.Current
        AddHandler AssetManifest.Current.PropertyChanged, AddressOf AssetManifest_PropertyChanged
        InitGridContextMenu()
    End Sub

    ''' <summary>MainPanel anchors this control on all sides (and sets AutoSize); Mono lays an AutoSize control out at
    ''' its own size and ignores its anchors, so it would keep its height over the buttons below. It follows its anchors.</summary>
    Public Overrides Property AutoSize As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>The rows the user selects are the manifest's selected items, the active row its active item.</summary>
    Private Sub CurrentAssetGrid_SelectionChanged(sender As Object, e As EventArgs) Handles CurrentAssetGrid.AfterRowActivate, CurrentAssetGrid.AfterSelectChange
        If AssetManifest.Current.IsAssetSelectionChanging Then Return
        Dim rows = CurrentAssetGrid.Selected.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) r.ListObject).ToList()
        Dim active = If(CurrentAssetGrid.ActiveRow Is Nothing, Nothing, TryCast(CurrentAssetGrid.ActiveRow.ListObject, Asset))
        If active IsNot Nothing Then rows.Add(active)
        For Each a In AssetManifest.Current
            a.Selected = rows.Contains(a)
        Next
        AssetManifest.Current.SetActiveAsset(active, False)
    End Sub

    ''' <summary>An item the manifest makes active (a scan) becomes the grid's active, selected row.</summary>
    Private Sub AssetManifest_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName <> "ActiveAsset" OrElse sender IsNot AssetManifest.Current Then Return
        Dim active = AssetManifest.Current.ActiveAsset
        If CurrentAssetGrid.ActiveRow IsNot Nothing AndAlso CurrentAssetGrid.ActiveRow.ListObject Is active Then Return
        CurrentAssetGrid.Selected.Rows.Clear()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In CurrentAssetGrid.Rows
            If row.ListObject Is active Then
                CurrentAssetGrid.ActiveRow = row
                row.Selected = True
            End If
        Next
    End Sub

    ''' <summary>The grid's context menu; MainPanel handles its tool clicks.</summary>
    Private Sub InitGridContextMenu()
        ReceiveSortToolbarsManager.DockWithinContainer = Me
        Dim menu As New PopupMenuTool("ManifestGridContextMenu")
        Dim addFlag As New ButtonTool("AddItemFlag")
        addFlag.SharedProps.Caption = ResourceValuesContext.Instance.GetString("add_alert")
        Dim deleteSelected As New ButtonTool("DeleteSelected")
        deleteSelected.SharedProps.Caption = ResourceValuesContext.Instance.GetString("delete_selected")
        ReceiveSortToolbarsManager.Tools.AddRange(New ToolBase() {menu, addFlag, deleteSelected})
        menu.Tools.AddTool(addFlag.Key)
        menu.Tools.AddTool(deleteSelected.Key)
        ReceiveSortToolbarsManager.SetContextMenuUltra(CurrentAssetGrid, menu.Key)
    End Sub

    Public Property SortActivated As Boolean
        Get
            Return _sortActivated
        End Get
        Set(value As Boolean)
            _sortActivated = value
        End Set
    End Property

    ''' <summary>Shows the manifest as it is now and puts the selected recipient in view.</summary>
    Public Sub RefreshView()
        CurrentAssetGrid.DataSource = AssetManifest.Current
        CurrentAssetGrid.DataBind()
        If _splitterLocation > 0 Then CurrentAssetGrid.Height = _splitterLocation
        RecipLocSelectionControl1.ScrollSelectedRecipientIntoView()
    End Sub

    ''' <summary>Remembers where the splitter stands, so RefreshView puts it back there.</summary>
    Public Sub SaveSplitterLocation()
        _splitterLocation = CurrentAssetGrid.Height
    End Sub

    ''' <summary>Empties the destination choice; the manifest items themselves stay.</summary>
    Public Sub ClearAllData()
        If Not AssetManifest.Current.IsDestinationLocked Then
            RecipLocSelectionControl1.Clear()
        End If
    End Sub

    ''' <summary>The asset id of the active manifest item, else of the asset box.</summary>
    Public Function GetCurrentAssetID() As String
        If AssetManifest.Current.ActiveAsset IsNot Nothing Then
            Return AssetManifest.Current.ActiveAsset.AssetId
        End If
        Return AssetManifest.Current.AssetId
    End Function

    ''' <summary>Offers the carrier list, which may have grown by a custom carrier, in the grid's carrier column.</summary>
    Public Sub InitExternalCarrierList()
        Dim band = CurrentAssetGrid.DisplayLayout.Bands(0)
        If Not band.Columns.Exists("ExternalCarrier") Then Return
        Dim list As New Infragistics.Win.ValueList()
        For Each row As DataRowView In ZenneRixData.GetSortedCarrierList()
            Dim name As String = Convert.ToString(row("CarrierName"))
            list.ValueListItems.Add(name, name)
        Next
        band.Columns("ExternalCarrier").ValueList = list
    End Sub
End Class
