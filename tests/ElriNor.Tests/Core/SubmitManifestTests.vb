Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace Core
    <Collection("Client")>
    Public Class SubmitManifestTests

        <Fact>
        Public Sub Submit_SendsTheItemsToTheServer_AndRaisesTheSubmitEventsInOrder()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                For Each id In {"SUB-0001", "SUB-0002"}
                    manifest.AssetId = id
                    Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                Next
                Dim manifestId = manifest.ManifestId
                Dim events As New List(Of String)
                AddHandler manifest.BeforeSubmitManifest, Sub(s, e) events.Add("Before")
                AddHandler manifest.SubmitProgressChanged, Sub(s, e) events.Add(manifest.SubmitContext.Action.ToString())
                AddHandler manifest.ManifestSubmitted, Sub(s, e) events.Add("Submitted")

                Assert.Equal(SubmitErrorReason.None, manifest.Submit())

                Dim subAsset As String = SubmitActionProgress.SubmittingSubAsset.ToString()
                Assert.Equal({"Before", SubmitActionProgress.SubmittingParentManifest.ToString(), subAsset, subAsset, SubmitActionProgress.PostProcessingManifest.ToString(), SubmitActionProgress.Completed.ToString(), "Submitted"}, events.ToArray())
                For Each id In {"SUB-0001", "SUB-0002"}
                    Dim stored = session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = id)
                    Assert.Equal("Received", stored.Latest.Status)
                    Assert.Equal(manifestId, stored.Latest.ManifestID)
                Next
                Assert.Equal(0, manifest.Count)
            End Using
        End Sub

    End Class
End Namespace
