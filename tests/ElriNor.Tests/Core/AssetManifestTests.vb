Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Services
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports ElriNor.DataModels
Imports Xunit

Namespace Core
    <Collection("Client")>
    Public Class AssetManifestTests

        ''' <summary>
        ''' Answers ProcessNewAsset as a server would for a new item: one record with the entered id.
        ''' </summary>
        Private Class ProcessNewAssetServer
            Inherits RealProxy
            ''' <summary>
            ''' Holds every input the fake server received; the test later counts it to show that
            ''' refused adds never reached the server.
            ''' </summary>
            Public ReadOnly Inputs As New List(Of ProcessAssetInput)

            Public Sub New()
                ' All calls made through the transparent proxy for this interface arrive at
                ' Invoke.
                MyBase.New(GetType(IIntraSpeedConsoleService))
            End Sub

            ''' <summary>
            ''' Every call is answered as ProcessNewAsset: the first argument is taken as a
            ''' ProcessAssetInput, and the reply is one record whose id echoes the input's.
            ''' </summary>
            Public Overrides Function Invoke(msg As IMessage) As IMessage
                Dim methodCall = DirectCast(msg, IMethodCallMessage)
                Dim input = DirectCast(methodCall.Args(0), ProcessAssetInput)
                Inputs.Add(input)
                Dim result As New ProcessAssetReturnData With {.ProcessedAssets = {New AssetRecord With {.AssetID = input.AssetId}}}
                Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
            End Function
        End Class

        <Fact>
        Public Sub ReceiveManifest_RefusesEmptyDuplicateAndModeViolations_AcceptsNewItem()
            Dim server As New ProcessNewAssetServer()
            Dim service = DirectCast(server.GetTransparentProxy(), IIntraSpeedConsoleService)
            ' Both factories return the same proxy, so the manifest reaches this fake whichever
            ' client type it picks.
            ElvetixDesktopServiceProxy.Instance = New ElvetixDesktopServiceProxy(Function() service, Function() service)

            Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
            Dim refused As New List(Of InvalidManifestAddAssetReason)
            ' Collects every reason the event reports; the final check shows that it reported the
            ' three refusals in order and nothing for the accepted add.
            AddHandler manifest.AfterAddAssetToManifest, Sub(s, reason) refused.Add(reason)

            manifest.AssetId = ""
            Assert.Equal(InvalidManifestAddAssetReason.AssetIdNotSpecified, manifest.AddAsset())

            manifest.AssetId = "PKG-1"
            Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
            Assert.Equal(1, manifest.Count)
            Assert.Equal("PKG-1", manifest.ActiveAsset.AssetId)
            Assert.Equal("Received", manifest.Item(0).Status)
            Assert.Equal("Receive", server.Inputs.Single().ProcessType)

            ' Refused as a duplicate of "PKG-1", so the duplicate check ignores letter case.
            manifest.AssetId = "pkg-1"
            Assert.Equal(InvalidManifestAddAssetReason.DuplicateAssetsNotAllowedInManifest, manifest.AddAsset())

            Dim modeError As CannotSwitchManifestModeReason = CannotSwitchManifestModeReason.None
            AddHandler manifest.ModeChangeError, Sub(s, reason) modeError = reason
            ' The manifest still holds one item, so the switch is refused through ModeChangeError
            ' and the mode stays Receive.
            manifest.Mode = DesktopClientProcessType.Sort
            Assert.Equal(CannotSwitchManifestModeReason.ManifestNotEmpty, modeError)
            Assert.Equal(DesktopClientProcessType.Receive, manifest.Mode)

            ' With one item already in the manifest, single-item mode refuses any further item.
            manifest.Settings.ModeSettings.SingleItemModeEnabled = True
            manifest.AssetId = "PKG-2"
            Assert.Equal(InvalidManifestAddAssetReason.SingleItemModeViolated, manifest.AddAsset())

            Assert.Equal(1, manifest.Count)
            ' Still one call in total: the empty, duplicate and single-item refusals are all
            ' decided on the client, without reaching the server.
            Assert.Equal(1, server.Inputs.Count)
            Assert.Equal({InvalidManifestAddAssetReason.AssetIdNotSpecified, InvalidManifestAddAssetReason.DuplicateAssetsNotAllowedInManifest,
                          InvalidManifestAddAssetReason.SingleItemModeViolated}, refused.ToArray())
        End Sub

    End Class
End Namespace
