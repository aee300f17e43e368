Imports System.ComponentModel

''' <summary>
''' Raised while an item is being added, when the user must confirm it first (Reason); setting
''' Cancel leaves the item out.
''' </summary>
Public Class AddingAssetToManifestEventArgs
    Inherits CancelEventArgs

    Public Sub New(reason As AddAssetToManifestPromptReason)
        Me.Reason = reason
    End Sub

    Public ReadOnly Property Reason As AddAssetToManifestPromptReason
End Class
