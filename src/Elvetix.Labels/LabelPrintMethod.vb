''' <summary>
''' Values are explicit, so reordering members does not change their numbers.
''' </summary>
Public Enum LabelPrintMethod As Integer
    PrintForm = 0
    ZplDirect = 1
    EplDirect = 2
    ''' <summary>
    ''' The names the designer (GalnoRel) and its LabelPrinter use for the same methods.
    ''' </summary>
    Form = PrintForm
    DefaultWinDriver = PrintForm
    ZebraProgPrint = ZplDirect
    ProgrammaticEplPrint = EplDirect
End Enum
