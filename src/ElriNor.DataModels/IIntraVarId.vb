''' <summary>
''' Exposes a read-only integer Id to any implementing type.
''' </summary>
Public Interface IIntraVarId
    ReadOnly Property Id As Integer
End Interface
