Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace Core
    <Collection("Client")>
    Public Class SubmitManifestTests

        <Fact>
        Public Sub Submit_SendsTheItemsToTheServer_AndRaisesTheSubmitEventsInOrder()
            ' Disposing the session at the end of the Using block ends it for the next test.
            Using session As New UI.StandinSession()
                session.LogIn()
                ' The Status set here is what each submitted item stores, as checked against
                ' "Received" after the submit.
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                manifest.AssetId = "SUB-0000"
                ' AddAsset takes the current AssetId and reports None when the item is accepted.
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                manifest.Clear() ' Clear All: the discarded item is not in the manifest submitted next
                For Each id In {"SUB-0001", "SUB-0002"}
                    manifest.AssetId = id
                    Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                Next
                ' The id is read before Submit because, as the Count check at the end shows, the
                ' manifest is emptied by the submit.
                Dim manifestId = manifest.ManifestId
                Dim events As New List(Of String)
                AddHandler manifest.BeforeSubmitManifest, Sub(s, e) events.Add("Before")
                ' The handler reads SubmitContext.Action at the moment each progress event is
                ' raised, which records the stage the submit has reached.
                AddHandler manifest.SubmitProgressChanged, Sub(s, e) events.Add(manifest.SubmitContext.Action.ToString())
                AddHandler manifest.ManifestSubmitted, Sub(s, e) events.Add("Submitted")

                Assert.Equal(SubmitErrorReason.None, manifest.Submit())

                Dim subAsset As String = SubmitActionProgress.SubmittingSubAsset.ToString()
                ' SubmittingSubAsset appears twice, once for each of SUB-0001 and SUB-0002, and
                ' never for the cleared SUB-0000.
                Assert.Equal({"Before", SubmitActionProgress.SubmittingParentManifest.ToString(), subAsset, subAsset, SubmitActionProgress.PostProcessingManifest.ToString(), SubmitActionProgress.Completed.ToString(), "Submitted"}, events.ToArray())
                For Each id In {"SUB-0001", "SUB-0002"}
                    Dim stored = session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = id)
                    Assert.Equal("Received", stored.Latest.Status)
                    Assert.Equal(manifestId, stored.Latest.ManifestID)
                Next
                ' SUB-0000 is still found in the store, but its manifest id differs from the one
                ' just submitted.
                Assert.NotEqual(manifestId, session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = "SUB-0000").Latest.ManifestID)
                Assert.Equal(0, manifest.Count)
            End Using
        End Sub

        <Fact>
        Public Sub Submit_StoresTheCustomCarrierCodeOnItsItemsOnly_AndTheParentIdOfMultiples()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                ' The custom-carrier checks below run with this setting turned on.
                manifest.Settings.ProcessExtCarrierRelationship = True
                manifest.AssetId = "CAR-NONE"
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                ' The custom carrier UPS is chosen as CustomCarrierControl chooses it.
                manifest.SetCustomCarrier("UPS", ZenneRixData.GetCarrierCode("UPS"))
                For Each id In {"CAR-UPS", "794611234567"}
                    manifest.AssetId = id
                    Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                Next
                manifest.AssetId = "PKG-2000"
                ' With MultiplesCount 2, PKG-2000 is stored as PKG-2000-1 and PKG-2000-2, each
                ' with PKG-2000 as its ParentID.
                manifest.MultiplesCount = 2
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                ' A carrier chosen later goes with the items scanned after it; the earlier ones keep theirs.
                manifest.SetCustomCarrier("DHL", ZenneRixData.GetCarrierCode("DHL"))
                manifest.AssetId = "CAR-DHL"
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())

                Assert.Equal(SubmitErrorReason.None, manifest.Submit())

                ' Each lookup returns the latest stored record for one asset id, and Single fails
                ' if the id is missing or appears more than once.
                Dim stored = Function(id As String) session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = id).Latest
                Assert.True(String.IsNullOrEmpty(stored("CAR-NONE").ExternalCarrierCode))
                Assert.Equal("UPS", stored("CAR-UPS").ExternalCarrierCode)
                Assert.Equal("DHL", stored("CAR-DHL").ExternalCarrierCode)
                ' The numeric id was scanned while UPS was chosen, yet the test expects "FDX", so
                ' its carrier code does not come from the chosen carrier.
                Assert.Equal("FDX", stored("794611234567").ExternalCarrierCode)
                Assert.Equal("PKG-2000", stored("PKG-2000-1").ParentID)
                Assert.Equal("PKG-2000", stored("PKG-2000-2").ParentID)
            End Using
        End Sub

        <Fact>
        Public Sub TheNextManifestAfterSubmitClearAllOrAScreenSwitchHasNoRecipient_UnlessItIsLocked()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                ' Each call adds one item and submits it at once, so every id below ends up in its
                ' own manifest.
                Dim submit = Sub(id As String)
                                 manifest.AssetId = id
                                 Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                                 Assert.Equal(SubmitErrorReason.None, manifest.Submit())
                             End Sub
                ' The recipients grid sets the destination; an advanced relationship may set the owner.
                manifest.DestinationId = "1001"
                manifest.OwnerId = "1001"
                submit("RCP-1")
                ' RCP-2 follows a submit, and the test expects it to have neither the destination
                ' nor the owner set before RCP-1.
                submit("RCP-2")
                ' This destination is dropped by the Clear that follows, so RCP-3 has none.
                manifest.DestinationId = "1002"
                manifest.Clear() ' Clear All
                submit("RCP-3")
                ' This destination is dropped by the switch to the To-Do mode, so RCP-4 has none.
                manifest.DestinationId = "L100"
                manifest.Mode = DesktopClientProcessType.ToDo ' the To-Do screen after a choice on this one
                submit("RCP-4")
                manifest.DestinationId = "1003"
                ' With the destination locked, "1003" is kept through both the submit of RCP-5 and
                ' the Clear before RCP-6.
                manifest.IsDestinationLocked = True
                submit("RCP-5")
                manifest.Clear()
                submit("RCP-6")

                Dim stored = Function(id As String) session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = id).Latest
                ' A null DestinationID is mapped to "", so a missing destination and an empty one
                ' compare the same.
                Assert.Equal({"1001", "", "", "", "1003", "1003"}, {"RCP-1", "RCP-2", "RCP-3", "RCP-4", "RCP-5", "RCP-6"}.Select(Function(id) If(stored(id).DestinationID, "")).ToArray())
                Assert.True(String.IsNullOrEmpty(stored("RCP-2").OwnerID))
            End Using
        End Sub

    End Class
End Namespace
