''' <summary>
''' An item variable that looks up its shared settings by Id in Asset.ItemVarProperties; the
''' collection builds one per dictionary key and then records its owning asset.
''' </summary>
Public Class ItemVar
    Inherits IntraVar

    Public Sub New(ivarNum As Integer)
        MyBase.New(ivarNum)
    End Sub

    Public Overrides ReadOnly Property SharedProperties As IntraVarShared
        Get
            Return Asset.ItemVarProperties.Item(Id)
        End Get
    End Property

End Class

Partial Public Class ItemVarCollection
    Inherits ElvetixVarCollection(Of ItemVar)

    Public Sub New(owner As Asset, itemVarProperties As Dictionary(Of Integer, IntraVarShared))
        MyBase.New(20)
        ' Only the keys are used, so each item reads its settings from Asset.ItemVarProperties
        ' rather than this argument.
        For Each kvp In itemVarProperties
            Me.Add(New ItemVar(kvp.Key))
        Next

        Me.Owner = owner
    End Sub

End Class
