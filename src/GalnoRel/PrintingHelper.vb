Imports Infragistics.Win.UltraWinGrid
Imports Elvetix.Core
Imports System.Drawing.Printing
Imports System.Security

''' <summary>
''' Module members are shared, so callers invoke PrintSearchItems without creating any instance.
''' </summary>
Public Module PrintingHelper

    Public Sub PrintSearchItems(selectedRows As SelectedRowsCollection)

    End Sub


End Module
