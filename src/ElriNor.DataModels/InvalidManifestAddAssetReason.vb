Public Enum InvalidManifestAddAssetReason
    None

    ''' <summary>
    ''' Explicit values jump from 1 to 3, so 2 is unused and later members count up from 3
    ''' (NewItemsProbibited = 4).
    ''' </summary>
    AssetIdNotSpecified = 1
    '    Message = "You must choose at least one row in To Do List !" (Stat: BadArgument)

    StatusRequired = 3
    '    Message = "Line item status is required." (Stat: BadArgument)

    NewItemsProbibited
    '    Message = "New item are prohibited when adding from To Do List." (Stat: BadArgument)

    ExistingItemsProhibitied
    '    Message = "Existing items not allowed when adding to To Do List." (Stat: BadArgument)

    AssetIdTruncatedByRelationship
    '    "@ is correct length for Serial Number" or "Must be at least {0} characters long as required by Asset Type '{1}'.",

    '    "This item already in manifest !" ' Stat: BadArgument))

    DuplicateAssetsNotAllowedInManifest

    AssetIdCannotMatchParentId
    '    "@MUST PROVIDE UNIQUE SERIAL NUMBER" Stat: BadArgument))
    '    "Serial Number cannot match the Parent Serial Number" (Stat: BadArgument)
    'ManifestSupport: "Will not process manifest since some items have same Item Id and Parent Item Id."))


    NotFoundInToDoList
    '    message = "Selected item is not found in To Do List,  it now has Active status !",

    ExternalCarrierRequired

    ''' <summary>
    ''' Shares its name with an AddAssetToManifestPromptReason member; the two are different
    ''' enum types.
    ''' </summary>
    ExternalCarrierRequiredPrompt

    SingleItemModeViolated

    ' The advanced relationship that must run first belongs to another screen or lacks its
    ' prefix; a label that had to print on add failed.
    RequiredAdvarAtWrongScreen
    RequiredAdvarPrefix
    ZebraLabelPrintFailed
    ' A BeforeAddAssetToManifest handler cancelled the add.
    Cancelled

    ' Other names the screens use for the members above.
    NoStatusSpecified = StatusRequired
    NewItemsNotAllowed = NewItemsProbibited
    ExistingItemsNotAllowed = ExistingItemsProhibitied

End Enum
