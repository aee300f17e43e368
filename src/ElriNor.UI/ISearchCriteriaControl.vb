#Enable Warning BC42356 ' This async method lacks 'Await' operators and so will run synchronously
Imports Elvetix.Contracts.Data.Search
''' <summary>
''' Implemented by the criteria panels that search screens plug in.
''' </summary>
Public Interface ISearchCriteriaControl
#Region "Methods"
    Sub Clear()
    ReadOnly Property SearchType() As SearchType
    Function IsValidSearch(bShowMessage As Boolean) As Boolean
    Sub OnShow()
    Property Criteria As SearchCriteria
#End Region
End Interface
