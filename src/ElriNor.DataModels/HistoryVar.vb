' Defines a var whose value lives in shared properties looked up by Id from
' Asset.HistoryVarProperties instead of in the base field. It also defines a collection prefilled
' with ids 1 to 10 and shared properties that always allow editing.
Option Strict On
Option Explicit On
Imports TalriTia.Core
Imports System.ComponentModel

Public Class HistoryVar
    Inherits ElvetixVar

    Public Sub New(hvarNum As Integer)
        MyBase.New(hvarNum)


    End Sub

    Public Overrides Property Value As Object
        Get
            Return SharedProperties.CombinedValue
        End Get
        Set(value As Object)
            ' Compares against the shared CombinedValue; unlike the base setter, Nothing is stored
            ' as given rather than turned into an empty string.
            If Not Object.Equals(value, Me.Value) Then
                SharedProperties.CombinedValue = value
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SharedProperties As ElvetixVarShared
        Get
            Return Asset.HistoryVarProperties(Me.Id)
        End Get
    End Property
End Class

Public Class HistoryVarCollection
    Inherits ElvetixVarCollection(Of HistoryVar)

    Public Sub New()
        MyBase.New(10)

        For i As Integer = 1 To 10
            ' Add hooks each var, so Value changes on these ten vars raise ValueChanged.
            Me.Add(New HistoryVar(i))
        Next
    End Sub
End Class

Public Class HistoryVarShared
    Inherits ElvetixVarShared

    Public Sub New(desc As Elvetix.Core.Vars.ElvetixVarDescription)
        MyBase.New(desc)

        _bCanEditValue = True
    End Sub

    Public Overrides Function CanEditValue() As Boolean
        Return True
    End Function

End Class
