Imports System.Reflection
Imports System.Windows.Forms
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Flags
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace Receive
    ''' <summary>
    ''' The scan screen (MainPanel) as ElriNor's MainForm.AddMainPanel builds it,
    ''' after a login and LoadAllData against the stand-in server.
    ''' </summary>
    <Collection("Client")>
    Public Class ReceiveTests

        ''' <summary>
        ''' Every test here runs through this wrapper. It lets UI.StandinSession.WithMainPanel build
        ''' the panel and session, then picks "Received" in the status box, so each scan carries
        ''' that status unless a test picks another.
        ''' </summary>
        Private Shared Sub WithMainPanel(test As Action(Of Global.ElriNor.UI.MainPanel, UI.StandinSession))
            UI.StandinSession.WithMainPanel(
                Sub(panel, session)
                    panel.Controls.Find("StatusComboBox", True).OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)().Single().Value = "Received"
                    test(panel, session)
                End Sub)
        End Sub

        ''' <summary>Types an id into the item box (or another box) and presses Enter, as a user or a scanner does.</summary>
        Private Shared Sub Scan(panel As Control, id As String, Optional boxName As String = "AssetTextBox")
            Dim box = panel.Controls.Find(boxName, True).Single()
            ' Fails early if the box is disabled, because a disabled box would not take a real
            ' scan either.
            Assert.True(box.Enabled, "the item box takes the next id")
            box.Text = id
            ' OnKeyDown is protected, so it is reached by reflection. Calling it raises the box's
            ' KeyDown with Enter, the path a scanner's trailing Enter takes. The text is set
            ' first, so the Enter acts on the new id.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
        End Sub

        <Fact>
        Public Sub TwoScannedItemsAreSubmittedToTheServer()
            WithMainPanel(
                Sub(panel, session)
                    Scan(panel, "RCV-T-1")
                    Scan(panel, "RCV-T-2")
                    Assert.Equal({"RCV-T-1", "RCV-T-2"}, AssetManifest.Current.Select(Function(a) a.AssetId).ToArray())

                    ' SubmitManifest returns True on success. Only then does the loop's check of
                    ' each item's latest server status mean anything.
                    Assert.True(Global.ElriNor.UI.IntraRuntimeHelper.SubmitManifest())

                    For Each id In {"RCV-T-1", "RCV-T-2"}
                        Assert.Equal("Received", session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = id).Latest.Status)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub SwitchingToSortWithItemsInTheManifestIsRefused()
            WithMainPanel(
                Sub(panel, session)
                    Scan(panel, "SRT-T-1")
                    ' This is nullable so that a missing ModeChangeError leaves Nothing and fails
                    ' the first assertion, rather than matching a default enum value.
                    Dim reason As CannotSwitchManifestModeReason? = Nothing
                    AddHandler AssetManifest.Current.ModeChangeError, Sub(s, e) reason = e

                    ' With one item already scanned, this assignment is expected to raise
                    ' ModeChangeError and leave the mode at Receive, without throwing.
                    AssetManifest.Current.Mode = DesktopClientProcessType.Sort

                    Assert.Equal(CannotSwitchManifestModeReason.AssetsAlreadyInManifest, reason)
                    Assert.Equal(DesktopClientProcessType.Receive, AssetManifest.Current.Mode)
                End Sub)
        End Sub

        <Fact>
        Public Sub AnItemAlertIsStoredAndShownWhenTheItemIsScanned()
            WithMainPanel(
                Sub(panel, session)
                    Dim alert As New FlagRecord With {.FlagType = FlagType.AssetAlert, .RefId = "ALR-T-1", .Description = "Handle with care",
                        .Owner = "clerk", .StartDate = DateTime.Today, .EndDate = DateTime.Today.AddDays(7), .IsActive = True}
                    ' UpdateFlag is expected to write the server's id back into the record. The
                    ' last assertion uses that id to find the flag among the manifest's flags.
                    ZenneRixData.UpdateFlag(alert)
                    Assert.True(alert.Id > 0)
                    Dim stored = ZenneRixData.GetAssetFlags("ALR-T-1").Tables(0).Rows.Cast(Of DataRow)()
                    Assert.Contains(stored, Function(r) Convert.ToString(r("FlagDescription")) = "Handle with care")

                    Scan(panel, "ALR-T-1")

                    Assert.Contains(AssetManifest.Current.Flags, Function(f) f.Id = alert.Id)
                End Sub)
        End Sub
        <Fact>
        Public Sub AToDoItemIsStoredUnderTheProcessTypeTheScanHistoryReprintsBy()
            WithMainPanel(
                Sub(panel, session)
                    AssetManifest.Current.Mode = DesktopClientProcessType.ToDo
                    panel.Controls.Find("StatusComboBox", True).OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)().Single().Value = "Delivered"
                    Scan(panel, "TDO-T-1")
                    Assert.True(Global.ElriNor.UI.IntraRuntimeHelper.SubmitManifest())
                    Assert.Equal("Delivered", session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = "TDO-T-1").Latest.Status)

                    Dim stored = session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = "TDO-T-1").Latest.ProcessType
                    ' Both assertions must hold. So the stored process type is the text of
                    ' ClientProcessType.Pickup, and it is also the name Inventory gets when cast
                    ' to ScreenMode.
                    Assert.Equal(Global.Elvetix.Core.ClientProcessType.Pickup, stored)
                    Assert.Equal(CType(DesktopClientProcessType.Inventory, ScreenMode).ToString, stored)
                End Sub)
        End Sub

        <Fact>
        Public Sub AnItemDeliveredFromTheToDoListIsNotListedAgain()
            WithMainPanel(
                Sub(panel, session)
                    AssetManifest.Current.ToDos.Enabled = ZenneRixData.GetClientSettings().ToDo.Enabled ' as ElriNor's MainForm.PreLoad
                    AssetManifest.Current.DestinationId = "1001"
                    Scan(panel, "TDO-A-1")
                    Scan(panel, "TDO-A-2")
                    Assert.True(Global.ElriNor.UI.IntraRuntimeHelper.SubmitManifest())
                    AssetManifest.Current.Mode = DesktopClientProcessType.ToDo
                    panel.Controls.Find("StatusComboBox", True).OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)().Single().Value = "Delivered"
                    ' The lookup text goes into IDLookupTextBox, not the item box. The next
                    ' assertion expects the to-do grid to list exactly the two items just
                    ' received.
                    Scan(panel, "Ada", "IDLookupTextBox")
                    Dim grid = DirectCast(panel.Controls.Find("ToDoGrid", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
                    Dim listed = Function() grid.Rows.Select(Function(r) Convert.ToString(r.Cells("AssetId").Value)).ToArray()
                    Assert.Equal({"TDO-A-1", "TDO-A-2"}, listed())

                    Scan(panel, "TDO-A-1")
                    Scan(panel, "TDO-A-2")
                    ' Index 1 is TDO-A-2, the second scan. So only TDO-A-1 is delivered, and the
                    ' grid, read again after the submit, holds TDO-A-2 alone.
                    AssetManifest.Current.RemoveAt(1) ' deleted from the manifest before the submit: listed again
                    Assert.True(Global.ElriNor.UI.IntraRuntimeHelper.SubmitManifest())

                    Assert.Equal({"TDO-A-2"}, listed())
                    Assert.True(panel.Controls.Find("IDLookupTextBox", True).Single().Enabled)
                End Sub)
        End Sub

        <Fact>
        Public Sub TheManifestCountPaintsWhenTheLayoutGivesItNoHeight()
            WithMainPanel(
                Sub(panel, session)
                    Scan(panel, "CNT-1")
                    ' The control is zero pixels high and the bitmap one pixel high. The test
                    ' passes only if DrawToBitmap completes without an exception.
                    Using count As New Global.ElriNor.UI.ManifestCountControl() With {.Size = New Drawing.Size(40, 0)}
                        Using bmp As New Drawing.Bitmap(40, 1)
                            count.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, 40, 1))
                        End Using
                    End Using
                End Sub)
        End Sub
    End Class
End Namespace
