''' <summary>
''' None is 0; the trailing comments give other names for Selected and All.
''' </summary>
Public Enum ValueAssignmentOptions
    None
    Selected '    Preset
    All '  SetAll

    ' Other names the screens use for the members above.
    NotSet = None
    ApplyToSelected = Selected
    ApplyToAll = All
    Asset = Selected
    SiblingAssets = All
    AdjustSelectAssets = Selected
    AdjustAllAssets = All
End Enum
