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

    ' Other names the screens use for the members above.
    FailedSubmit = AssetSubmitError
    Exception = FileUploadError
    ServiceException = FileUploadCommError
    NoError = None
End Enum
