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
