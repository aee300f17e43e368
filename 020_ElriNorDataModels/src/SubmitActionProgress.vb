''' <summary>
''' Steps are declared in order, which any greater-than or less-than comparison relies on.
''' </summary>
Public Enum SubmitActionProgress
    None
    Started
    SubmittingAsset
    PrintingLabel
    UploadingFile
    PostProcessingManifest
    RunningReceiveManifestReport
    OpeningManifestReport
    Completed
End Enum
