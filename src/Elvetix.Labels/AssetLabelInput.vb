' Carries one label's asset (required by GetAssetTemplateValues) with optional destination, owner
' and current recipients and their page position.
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Core

''' <summary>
''' Used when printing labels on objects
''' </summary>
''' <remarks></remarks>
Public Class AssetLabelInput
    Property Asset As Elvetix.Contracts.Data.Asset.AssetRecord
    Property Destination As Elvetix.Contracts.Data.Recipient.RecipientRecord
    Property Owner As Elvetix.Contracts.Data.Recipient.RecipientRecord
    Property Current As Elvetix.Contracts.Data.Recipient.RecipientRecord
    ''' <summary>
    ''' Feeds PageIndex, PageTotal and PageCount, so defaults print "1 of 1".
    ''' </summary>
    Property AssetIndex As Integer = 1
    Property TotalNumAssets As Integer = 1
    Property ProfileName As Func(Of String)
End Class
