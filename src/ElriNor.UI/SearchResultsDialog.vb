Imports Elvetix.Contracts.Data.Search
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' A window with the rows a search returned; a double-clicked row opens the item's details. The
''' criteria stay with the window, so it can tell what it shows.
''' </summary>
Public Class SearchResultsDialog
    Inherits Form

    Friend WithEvents ResultsGrid As New UltraGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly CountLabel As New Label With {.Dock = DockStyle.Bottom, .Height = 20}

    Public Sub New()
        ClientSize = New Size(800, 450)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(ResultsGrid)
        Controls.Add(CountLabel)
        ' The results are read-only: a double-click on the active row opens its details, not an edit of its cell.
        ResultsGrid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        ' The bulk actions of ZenneRixData on the selected rows: change their status, delete them.
        ResultsGrid.ContextMenuStrip = New ContextMenuStrip()
        ResultsGrid.ContextMenuStrip.Items.Add(ResourceValuesContext.Instance.GetString("caption_change_status") & "...", Nothing, AddressOf ChangeStatus_Click)
        ResultsGrid.ContextMenuStrip.Items.Add(ResourceValuesContext.Instance.GetString("delete"), Nothing, AddressOf Delete_Click)
    End Sub

    Private Function SelectedAssetIds() As String()
        Dim rows = ResultsGrid.Selected.Rows.Cast(Of UltraGridRow)().ToList()
        If rows.Count = 0 AndAlso ResultsGrid.ActiveRow IsNot Nothing Then rows.Add(ResultsGrid.ActiveRow)
        Return rows.Select(Function(r) Convert.ToString(r.Cells("AssetId").Value)).Distinct().ToArray()
    End Function

    Private Sub ChangeStatus_Click(sender As Object, e As EventArgs)
        Dim ids = SelectedAssetIds()
        If ids.Length = 0 Then Return
        Dim status As String
        Using dlg As New ChangeStatusDialog()
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            status = dlg.Status
        End Using
        Core.ZenneRixData.BulkUpdateStatuses(ids, status)
        For Each row As DataRow In Results.Tables(0).Rows
            If ids.Contains(Convert.ToString(row("AssetId"))) AndAlso row.Table.Columns.Contains("Status") Then row("Status") = status
        Next
    End Sub

    Private Sub Delete_Click(sender As Object, e As EventArgs)
        Dim ids = SelectedAssetIds()
        If ids.Length = 0 OrElse Not Core.MessageBoxHelper.ShowDeleteMessage(Me, ids.Length, "item", "items") Then Return
        Core.ZenneRixData.DeleteAssets(ids)
        For Each row In Results.Tables(0).Rows.Cast(Of DataRow)().Where(Function(r) ids.Contains(Convert.ToString(r("AssetId")))).ToList()
            row.Delete()
        Next
        Results.Tables(0).AcceptChanges()
        CountLabel.Text = Results.Tables(0).Rows.Count.ToString() & " " & ResourceValuesContext.Instance.GetString("results")
    End Sub

    Public Property Title As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public ReadOnly Property Criteria As SearchCriteria
    Public ReadOnly Property Results As DataSet

    Public Sub AssignData(results As DataSet, criteria As SearchCriteria)
        _Results = results
        _Criteria = criteria
        If String.IsNullOrEmpty(Title) AndAlso criteria IsNot Nothing Then Title = criteria.Name
        If results Is Nothing OrElse results.Tables.Count = 0 Then
            ResultsGrid.DataSource = Nothing
            CountLabel.Text = "0"
            Return
        End If
        ResultsGrid.DataSource = results.Tables(0)
        ' A column is named as its output field names itself (ItemVar1) and takes the caption the search's
        ' output list shows for that field; the history entry's id (AhId) is internal.
        Dim columns = ResultsGrid.DisplayLayout.Bands(0).Columns
        Using outputs As New SearchOutputControl2 With {.OutputFields = criteria?.OutputFields}
            For Each f In outputs.OutputFields.Where(Function(o) columns.Exists(o.ToString()))
                columns(f.ToString()).Header.Caption = f.FriendlyName
            Next
        End Using
        If columns.Exists("AhId") Then columns("AhId").Hidden = True
        CountLabel.Text = results.Tables(0).Rows.Count.ToString() & " " & ResourceValuesContext.Instance.GetString("results")
    End Sub

    Private Sub ResultsGrid_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles ResultsGrid.DoubleClickRow
        Dim table = TryCast(ResultsGrid.DataSource, DataTable)
        If table Is Nothing Then Return
        Dim column = table.Columns.Cast(Of DataColumn)().FirstOrDefault(Function(c) String.Equals(c.ColumnName, "AssetId", StringComparison.OrdinalIgnoreCase))
        If column Is Nothing Then Return
        Dim assetId = Convert.ToString(e.Row.Cells(column.ColumnName).Value)
        If Not String.IsNullOrEmpty(assetId) Then IntraRuntimeHelper.ShowAssetDetailsDialog(Me, assetId)
    End Sub
End Class
