''' <summary>
''' Submit steps, declared from None through Completed, followed by the screens' alias names.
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

    ' Other names the screens use for the steps above.
    SubmittingParentManifest = Started
    ''' <summary>
    ''' Aliases share values, so a screen's SubmittingSubAsset compares equal to SubmittingAsset.
    ''' </summary>
    SubmittingSubAsset = SubmittingAsset
    PrintingSubAssetLabel = PrintingLabel
    RenderingManifestReport = RunningReceiveManifestReport
    RenderingManifestReportFromService = OpeningManifestReport
End Enum
