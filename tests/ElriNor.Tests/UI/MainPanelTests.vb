Imports System.Reflection
Imports System.Windows.Forms
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace UI
    ''' <summary>
    ''' The scan screen as 018's MainForm.AddMainPanel builds it, after a login and LoadAllData against
    ''' the stand-in server.
    ''' </summary>
    <Collection("Client")>
    Public Class MainPanelTests

        Private Shared Function Find(Of T As Control)(panel As Control, name As String) As T
            Return DirectCast(panel.Controls.Find(name, True).Single(), T)
        End Function

        Private Shared Sub WithMainPanel(test As Action(Of Global.ElriNor.UI.MainPanel))
            Using session As New StandinSession()
                Assert.True(Global.Elvetix.Core.Win.UI.LoginHelper.TryLogin(Nothing, session.Props, False))
                ZenneRixData.LoadAllData()
                GlobalLibrary.InitializeGlobals()
                AssetManifest.DisposeCurrentManifest()
                Using form As New Form()
                    Dim panel As New Global.ElriNor.UI.MainPanel() With {.Dock = DockStyle.Fill}
                    form.Controls.Add(panel)
                    form.Show()
                    ' MainForm.PreLoad picks the screen after adding the panel.
                    AssetManifest.Current.Mode = Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Receive
                    test(panel)
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub TypedIdGoesIntoTheManifestOnEnter()
            WithMainPanel(
                Sub(panel)
                    ' The screen has no default status here: the user picks one first.
                    Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(panel, "StatusComboBox").Value = "Received"
                    Dim box = Find(Of Control)(panel, "AssetTextBox")
                    box.Text = "UI-TEST-0001"
                    ' The key reaches the text box's KeyDown event, as a scanner's Enter does.
                    GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})

                    Assert.Equal(1, AssetManifest.Current.Count)
                    Assert.Equal("UI-TEST-0001", AssetManifest.Current.Item(0).AssetId)
                End Sub)
        End Sub

        <Fact>
        Public Sub StatusChoiceReachesTheManifest()
            WithMainPanel(
                Sub(panel)
                    Dim combo = Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(panel, "StatusComboBox")
                    Dim other = combo.Items.Cast(Of Infragistics.Win.ValueListItem)().Select(Function(i) Convert.ToString(i.DataValue)).First(Function(s) s <> AssetManifest.Current.Status)
                    combo.Value = other

                    Assert.Equal(other, AssetManifest.Current.Status)
                End Sub)
        End Sub
    End Class
End Namespace
