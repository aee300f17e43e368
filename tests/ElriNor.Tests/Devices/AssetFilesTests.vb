Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace Devices
    <Collection("Client")>
    Public Class AssetFilesTests

        <Fact>
        Public Sub SelectedFiles_FollowTheSelectedItem()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                For Each id In {"FILES-TEST-1", "FILES-TEST-2"}
                    manifest.AssetId = id
                    Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                Next
                Dim path = IO.Path.GetTempFileName()
                ' ApplyToSelected attaches the file only to the selected item, which after the
                ' loop is FILES-TEST-2.
                manifest.AddFile(path, ValueAssignmentOptions.ApplyToSelected)
                Assert.Single(manifest.SelectedFiles)
                ' Selecting the first item leaves SelectedFiles empty, which shows the file stayed
                ' with FILES-TEST-2 alone.
                manifest.SetActiveAsset(manifest(0), True)
                Assert.Empty(manifest.SelectedFiles)
                IO.File.Delete(path)
            End Using
        End Sub

        <Fact>
        Public Sub HeldPhoto_IsNotGivenToTheFirstItemOfTheNextManifest()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                ' The photo is held before the first AddAsset, so it goes to PHOTO-TEST-1 in the
                ' manifest that is then submitted.
                manifest.CurrentPhoto = New AssetPhoto(New Bitmap(8, 8))
                manifest.AssetId = "PHOTO-TEST-1"
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                Assert.Equal(SubmitErrorReason.None, manifest.Submit())
                manifest.AssetId = "PHOTO-TEST-2"
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                ' PHOTO-TEST-2 is the first item after the submit and must not inherit the held
                ' photo.
                Assert.Empty(manifest(0).Photos)
            End Using
        End Sub

    End Class
End Namespace
