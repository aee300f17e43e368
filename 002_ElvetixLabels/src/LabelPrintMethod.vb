''' <summary>
''' Values are explicit, so reordering members does not change their numbers.
''' </summary>
Public Enum LabelPrintMethod As Integer
    PrintForm = 0
    ZplDirect = 1
    EplDirect = 2
End Enum
