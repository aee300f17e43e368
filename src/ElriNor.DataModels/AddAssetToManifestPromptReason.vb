''' <summary>
''' Reasons to prompt while adding an asset; ExternalCarrierUnspecified shares
''' ExternalCarrierRequiredPrompt's value.
''' </summary>
Public Enum AddAssetToManifestPromptReason
    None
    ExternalCarrierRequiredPrompt
    ExternalCarrierUnspecified = ExternalCarrierRequiredPrompt
End Enum
