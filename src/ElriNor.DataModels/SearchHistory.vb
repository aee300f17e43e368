' Keeps one shared, bindable list of recent searches, where each entry pairs a name with search
' criteria and run and completion times. SearchHistory is a BindingList reached through the shared
' Instance. Because RecentSearch implements INotifyPropertyChanged, BindingList passes on a change
' to an entry's Name as a ListChanged item change. Bound views then refresh without reloading the
' list.
Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Search

Public Class SearchHistory
  Inherits BindingList(Of RecentSearch)

#Region " Singleton Implementation "

  ''' <summary>
  ''' Built once during shared initialization, so every read of Instance returns this same list.
  ''' </summary>
  Private Shared ReadOnly _instance As SearchHistory = New SearchHistory()

  Shared Sub New()
  End Sub

  Public Sub New()
  End Sub

  Public Shared ReadOnly Property Instance() As SearchHistory
    Get
      Return _instance
    End Get
  End Property

#End Region

End Class


Public Class RecentSearch
  Implements INotifyPropertyChanged

#Region " Events "

  Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Variables"

  Private Shared _history As BindingList(Of RecentSearch) = New BindingList(Of RecentSearch)

  Private _name As String

#End Region

#Region " Properties "

  Public Sub New(name As String, criteria As SearchCriteria)
    Me.Name = name
    Me.Criteria = criteria
  End Sub

  ''' <summary>
  ''' Criteria and both timestamps are plain auto-properties, so changing them raises no
  ''' PropertyChanged.
  ''' </summary>
  Public Property Criteria As SearchCriteria

  Public Property Name As String
    Get
      Return _name
    End Get
    Set(value As String)
      ' String.Equals counts two Nothing values as equal, so assigning the same value again raises
      ' no event.
      If String.Equals(_name, value) Then Return
      _name = value
      OnPropertyChanged("Name")
    End Set
  End Property

  Public Property RanDateTime As DateTime

  Public Property CompletedDateTime As DateTime

#End Region

  Private Sub OnPropertyChanged(propName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
  End Sub

End Class
