''' <summary>
''' What the manifest is busy with: waiting, adding, deleting or submitting.
''' </summary>
Public Enum ManifestState
    Waiting
    AddingAsset
    Submitting
    DeletingAsset
    SubmittingLineItems
End Enum
