Public Enum SubmitErrorReason
    ''' <summary>
    ''' None is zero, the default when there is no submit error.
    ''' </summary>
    None
    AssetSubmitError
    FileUploadError
    FileUploadCommError
    Cancelled
    PurchaseOrderSubmitError
End Enum
