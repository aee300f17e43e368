''' <summary>
''' The custom recipient view is filled by the server (GetCustomRepientViewData): the values typed in
''' the grid's filter row are its query parameters, one per column.
''' </summary>
Partial Public Class RecipLocSelectionControl

  Private Function GetCustomViewParameters() As Dictionary(Of String, String)
    Dim parameters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    If RecipLocGrid.DisplayLayout.Bands.Count = 0 Then Return parameters
    For Each filter As Infragistics.Win.UltraWinGrid.ColumnFilter In RecipLocGrid.DisplayLayout.Bands(0).ColumnFilters
      For Each condition As Infragistics.Win.UltraWinGrid.FilterCondition In filter.FilterConditions
        Dim value = Convert.ToString(condition.CompareValue)
        If Not String.IsNullOrEmpty(value) Then
          parameters(filter.Column.Key) = value
          Exit For
        End If
      Next
    Next
    Return parameters
  End Function

End Class
