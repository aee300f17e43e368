#Enable Warning BC42356 ' This async method lacks 'Await' operators and so will run synchronously
Imports Elvetix.Contracts.Data.Search
''' <summary>
''' Implemented by output panels that choose which result fields a search returns.
''' </summary>
Public Interface ISearchOutputsControl
#Region "Methods"
    Sub Clear()
    Sub SetDefaultOutputs()
#End Region
#Region "Properties"
    Property OutputFields() As SearchOutputField()
#End Region
End Interface
