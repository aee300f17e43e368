Imports System.Reflection
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace AdvRel
    ''' <summary>
    ''' The stand-in server's seed holds the rule "Returned items": when the id field gets a value
    ''' matching ^RET-\d+$, set the status to Returned and add the item.
    ''' </summary>
    <Collection("Client")>
    Public Class AdvancedRelationshipTests

        <Fact>
        Public Sub TypedIdMatchingTheRulesPattern_SetsTheStatus()
            UI.StandinSession.WithMainPanel(
                Sub(panel, session)
                    DirectCast(panel.Controls.Find("StatusComboBox", True).Single(), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = "Received"
                    Dim box = panel.Controls.Find("AssetTextBox", True).Single()

                    box.Text = "RET-0042"
                    GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})

                    Assert.Equal("Returned", AssetManifest.Current.Status)
                    Assert.Equal("Returned", AssetManifest.Current.Single(Function(a) a.AssetId = "RET-0042").Status)
                End Sub)
        End Sub

        ''' <summary>The seed's "before submit" rule: status Delivered sets the status back to Received and returns false, which cancels the submit.</summary>
        <Fact>
        Public Sub BeforeSubmitRule_ReturningFalse_CancelsTheSubmit()
            UI.StandinSession.WithMainPanel(
                Sub(panel, session)
                    AssetManifest.Current.Status = "Delivered"
                    AssetManifest.Current.AddAsset(New Elvetix.Contracts.Data.Asset.ProcessAssetInput("PKG-300"), True)

                    Assert.Equal(SubmitErrorReason.Cancelled, AssetManifest.Current.Submit())
                    Assert.Equal("Received", AssetManifest.Current.Status)
                    Assert.Equal(1, AssetManifest.Current.Count)
                End Sub)
        End Sub

    End Class
End Namespace
