''' <summary>
''' No explicit values: None is 0 and the rest count up in declaration order, so reordering
''' changes the numbers.
''' </summary>
Public Enum InvalidManifestSubmitReason
    None
    NoAssetsToSubmit
    '    "There are no items to submit." Stat: BadArgument)

    NoRecipientSelected
    '    "To complete the manifest process you must specify Recipient (Account)." Stat: BadArgument)

    DuplicateItemsIgnored
    '    "Duplicate SerialNumbers ignored:  Item {0} already in manifest", "@NUM, " Stat: BadArgument)) True)

    HasMatchingAssetIdAndParentId
    '    "@MUST PROVIDE UNIQUE SERIAL NUMBER" Stat: BadArgument))
    '    "Serial Number cannot match the Parent Serial Number" (Stat: BadArgument)
    'ManifestSupport: "Will not process manifest since some items have same Item Id and Parent Item Id."))

    ItemVarRequired
    '    "@ is required", "Item variable #{0} is required.", "IsRequired: True"))


    SignatureRequired
    '    "Signature required" Stat: BadArgument))

    PhotoRequired

    ' Other names the screens use for the members above.
    NoAssets = NoAssetsToSubmit
    NoRecipientOrLocation = NoRecipientSelected
    MissingRequiredItemVar = ItemVarRequired
    MissingRequiredSignature = SignatureRequired
    MissingRequiredPhoto = PhotoRequired
    '    "Photo Required in settings but not found in manifest", Stat: BadArgument))

End Enum
