''' <summary>
''' None is 0; the trailing comments give other names for Selected and All.
''' </summary>
Public Enum ValueAssignmentOptions
    None
    Selected '    Preset
    All '  SetAll
End Enum
