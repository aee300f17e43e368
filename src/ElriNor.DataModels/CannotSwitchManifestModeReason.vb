''' <summary>
''' Why manifest mode can't switch; ManifestNotEmpty shares AssetsAlreadyInManifest's value.
''' </summary>
Public Enum CannotSwitchManifestModeReason
    None
    AssetsAlreadyInManifest
    ManifestNotEmpty = AssetsAlreadyInManifest
End Enum
