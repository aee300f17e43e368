''' <summary>
''' Looks up asset photo and signature images by their string IDs.
''' </summary>
Public Interface ILabelDataLoader
    Function GetAssetPhoto(photoId As String) As Image
    Function GetAssetSignature(sigId As String) As Image
End Interface
