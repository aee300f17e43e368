''' <summary>
''' Where an asset stands, from detached through submission or submit failure.
''' </summary>
Public Enum AssetState
    Detached

    InManifest

    Deleted

    Submitted

    SubmitError
End Enum
