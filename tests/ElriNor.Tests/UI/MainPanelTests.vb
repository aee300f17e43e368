Imports System.Reflection
Imports System.Windows.Forms
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace UI
    ''' <summary>
    ''' The scan screen as ElriNor's MainForm.AddMainPanel builds it, after a login and LoadAllData against
    ''' the stand-in server.
    ''' </summary>
    <Collection("Client")>
    Public Class MainPanelTests

        ''' <summary>
        ''' Searches all nested controls by name. Single throws if the name is missing or appears
        ''' more than once, so a renamed or duplicated control fails the test here.
        ''' </summary>
        Private Shared Function Find(Of T As Control)(panel As Control, name As String) As T
            Return DirectCast(panel.Controls.Find(name, True).Single(), T)
        End Function


        <Fact>
        Public Sub StatusChoiceReachesTheManifest()
            StandinSession.WithMainPanel(
                Sub(panel, session)
                    Dim combo = Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(panel, "StatusComboBox")
                    ' Takes the first listed value that differs from the manifest's current
                    ' status, so that setting it is a real change. The test throws if no other
                    ' value exists.
                    Dim other = combo.Items.Cast(Of Infragistics.Win.ValueListItem)().Select(Function(i) Convert.ToString(i.DataValue)).First(Function(s) s <> AssetManifest.Current.Status)
                    ' Only the combo's Value is set, so the status can reach the manifest only
                    ' through the panel's own handling.
                    combo.Value = other

                    Assert.Equal(other, AssetManifest.Current.Status)
                End Sub)
        End Sub

        <Fact>
        Public Sub ASwitchOfScreenLeavesTheManifestTheStatusTheBoxShows()
            StandinSession.WithMainPanel(
                Sub(panel, session)
                    Dim combo = Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(panel, "StatusComboBox")
                    combo.Value = "Received"
                    AssetManifest.Current.Mode = Elvetix.Contracts.Data.Asset.DesktopClientProcessType.ToDo

                    ' The test compares against the box's text rather than "Received", so it holds
                    ' whether the switch keeps or resets the choice, as long as the box and the
                    ' manifest agree.
                    Assert.Equal(combo.Text, AssetManifest.Current.Status)
                End Sub)
        End Sub
    End Class
End Namespace
