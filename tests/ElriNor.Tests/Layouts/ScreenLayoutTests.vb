Imports System.Windows.Forms
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Win.UI.ElvetixLayoutManager
Imports Infragistics.Win.UltraWinGrid

Namespace Layouts
    ''' <summary>
    ''' A receive-screen layout saved to the stand-in server (MainForm's Save layout to database path) and
    ''' loaded by the next start's main panel.
    ''' </summary>
    <Collection("Client")>
    Public Class ScreenLayoutTests

        Private Shared Function ManifestColumns() As List(Of UltraGridColumn)
            Dim band = ElvetixLayoutManager.Grids(GridID.ManifestItems).Grid.DisplayLayout.Bands(0)
            Return band.Columns.Cast(Of UltraGridColumn)().Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList()
        End Function

        ''' <summary> The receive screen as MainForm.AddMainPanel and PreLoad build it at start. </summary>
        Private Shared Sub OnReceiveScreen(test As Action)
            AssetManifest.DisposeCurrentManifest()
            ElvetixLayoutManager.ReceiveLayout = Nothing
            Using form As New Form()
                form.Controls.Add(New Global.ElriNor.UI.MainPanel() With {.Dock = DockStyle.Fill})
                form.Show()
                AssetManifest.Current.Mode = DesktopClientProcessType.Receive
                Application.DoEvents()
                test()
            End Using
        End Sub

        <Fact>
        Public Sub SavedLayoutPutsTheManifestColumnsBackInItsOrder()
            Using session As New UI.StandinSession()
                session.LogIn()
                GlobalLibrary.InitializeGlobals()
                Dim saved As String() = Nothing
                OnReceiveScreen(
                    Sub()
                        ' The user drags the last column to the front.
                        Dim columns = ManifestColumns()
                        columns.Insert(0, columns.Last())
                        columns.RemoveAt(columns.Count - 1)
                        For i = 0 To columns.Count - 1
                            columns(i).Header.VisiblePosition = i
                        Next
                        saved = columns.Select(Function(c) c.Key).ToArray()
                        Dim layout = ElvetixLayoutManager.CaptureLayout(ElvetixLayoutManager.GetAllCaptureSettings())
                        layout.Name = "Last column first"
                        Dim id = ZenneRixData.AddScreenLayout(Nothing, layout, LayoutType.Receive)
                        ZenneRixData.GetClientSettingsPerScreen(DesktopClientProcessType.Receive).DefaultScreenLayout = id
                        ZenneRixData.SaveClientConfig()
                    End Sub)

                ' The next start reads the layout and the screen's default layout back from the server.
                ZenneRixData.LoadAllData()
                OnReceiveScreen(Sub() Assert.Equal(saved, ManifestColumns().Select(Function(c) c.Key).ToArray()))
            End Using
        End Sub
    End Class
End Namespace
