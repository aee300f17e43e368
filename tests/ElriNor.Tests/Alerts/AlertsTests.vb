Imports System.Windows.Forms
Imports Elvetix.Contracts.Data.Flags
Imports ElriNor.DataModels
Imports Xunit

Namespace Alerts
    ''' <summary>
    ''' A recipient alert added and then edited through the program's dialog
    ''' (IntraRuntimeHelper -> AddRecipientFlagDialog) on the scan screen, against the stand-in server.
    ''' </summary>
    <Collection("Client")>
    Public Class AlertsTests

        ''' <summary>
        ''' Runs a modal call while a timer of this thread fills in the alert dialog and presses OK, and closes
        ''' the details dialog that intrusive alerts (a client setting another test may have switched on) show.
        ''' </summary>
        Private Shared Sub WithDialogAnswer(description As String, showDialog As Action)
            Using answer As New Timer With {.Interval = 200}
                AddHandler answer.Tick,
                    Sub()
                        For Each dlg In Application.OpenForms.OfType(Of Global.ElriNor.UI.AddRecipientFlagDialog)().ToList()
                            dlg.Controls.Find("txtDescription", True).Single().Text = description
                            DirectCast(dlg.Controls.Find("OkButton", True).Single(), Button).PerformClick()
                        Next
                        For Each details In Application.OpenForms.OfType(Of Global.ElriNor.UI.FlagDetailsDialog)().ToList()
                            details.Close()
                        Next
                    End Sub
                answer.Start()
                showDialog()
            End Using
        End Sub

        <Fact>
        Public Sub AnEditedRecipientAlertIsStoredAndListedOnce()
            UI.StandinSession.WithMainPanel(
                Sub(panel, session)
                    WithDialogAnswer("Away until Monday", Sub() Global.ElriNor.UI.IntraRuntimeHelper.ShowAddRecipientAlertDialog(panel.FindForm(), "1002"))
                    Dim alert = AssetManifest.Current.Flags.Single()
                    Assert.Equal(FlagType.Recipient, session.Server.Store.Flags(alert.Id).FlagType)

                    WithDialogAnswer("Back on Monday", Sub() Global.ElriNor.UI.IntraRuntimeHelper.ShowEditAlertDialog(panel.FindForm(), alert))

                    Assert.Equal("Back on Monday", session.Server.Store.Flags(alert.Id).Description)
                    Assert.Equal("1002", session.Server.Store.Flags(alert.Id).RefId)
                    Assert.Same(alert, AssetManifest.Current.Flags.Single())
                End Sub)
        End Sub

        ' With recipients loaded lazily, the dialog offers no recipient search where the recipient may not change.
        <Fact>
        Public Sub LazyLoadedRecipientBox_OffersNoSearch_WhereTheRecipientMayNotChange()
            Using session As New UI.StandinSession()
                session.LogIn()
                Using dlg As New Global.ElriNor.UI.AddRecipientFlagDialog With {.CanEditRecipient = False, .LazyLoadRecips = True}
                    dlg.Show()
                    Dim box = dlg.Controls.Find("layoutMain", True).Single().Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)().Single(Function(t) t.ButtonsRight.Count > 0)
                    Assert.False(box.ButtonsRight("search").Visible)
                End Using
            End Using
        End Sub
    End Class
End Namespace
