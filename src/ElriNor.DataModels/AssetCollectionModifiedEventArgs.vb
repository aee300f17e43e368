#Region "Asset Manifest Related Events"
''' <summary>
''' Carries the Asset reported by manifest events such as AssetRemoved.
''' </summary>
Public Class AssetCollectionModifiedEventArgs
    Inherits EventArgs

    Public Sub New(asset As Asset)
        _asset = asset
    End Sub

    Private _asset As Asset = Nothing
    Public ReadOnly Property Asset As Asset
        Get
            Return _asset
        End Get
    End Property

End Class

#End Region
