Imports System.Windows.Forms
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Core.Win.UI.ElvetixLayoutManager
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports ElriNor.UI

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

        ''' <summary> The strip item of a toolbar tool on the form (in a drop-down once it is open). </summary>
        Private Shared Function ToolItem(parent As Control, key As String) As ToolStripItem
            For Each c As Control In parent.Controls
                Dim items = If(TypeOf c Is ToolStrip, DirectCast(c, ToolStrip).Items.Cast(Of ToolStripItem)(), Enumerable.Empty(Of ToolStripItem)())
                For Each i In items.Concat(items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(d) d.DropDownItems.Cast(Of ToolStripItem)()))
                    If TypeOf i.Tag Is ToolBase AndAlso DirectCast(i.Tag, ToolBase).Key = key Then Return i
                Next
                Dim inner = ToolItem(c, key)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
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

        ''' <summary> A receive layout "Original" of the current screen, stored on the server. </summary>
        Private Shared Function AddOriginalLayout() As Integer
            Dim layout = ElvetixLayoutManager.CaptureLayout(ElvetixLayoutManager.GetAllCaptureSettings())
            layout.Name = "Original"
            Return ZenneRixData.AddScreenLayout(Nothing, layout, LayoutType.Receive)
        End Function

        ''' <summary> MainForm's Manage layouts, opened over owner. </summary>
        Private Shared Function OpenManageLayouts(owner As Form) As ManageScreenLayoutsDialog
            owner.Show()
            Cursor.Position = Drawing.Point.Empty ' off the dialog: Mono's LinkLabel throws on a mouse move before its first paint
            IntraRuntimeHelper.ShowManageScreenLayoutsDialog(owner)
            Application.DoEvents()
            Return owner.OwnedForms.OfType(Of ManageScreenLayoutsDialog)().Single()
        End Function

        <Fact>
        Public Sub UnsavedCopyDeletedInManageLayouts_LeavesTheOtherChangesToSave()
            Using session As New UI.StandinSession()
                session.LogIn()
                AddOriginalLayout()
                Using owner As New Form()
                    Dim dlg = OpenManageLayouts(owner)
                    Dim grid = DirectCast(dlg.Controls.Find("layoutsGrid", True).Single(), UltraGrid)
                    grid.ActiveRow = grid.Rows.GetRowEnumerator(GridRowType.DataRow, Nothing, Nothing).Cast(Of UltraGridRow)().Single()
                    ' Copy > Receive twice (each copy becomes the active, selected row), then Delete, Yes, and Save.
                    For i = 1 To 2
                        DirectCast(ToolItem(dlg, "Copy"), ToolStripDropDownItem).ShowDropDown()
                        ToolItem(dlg, "CopyToReceiveUpdate").PerformClick()
                    Next
                    Using yes As New Timer With {.Interval = 200} ' answers the delete prompt Yes
                        AddHandler yes.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = DialogResult.Yes)
                        yes.Start()
                        ToolItem(dlg, "Delete").PerformClick()
                    End Using
                    ToolItem(dlg, "Save").PerformClick()
                    dlg.Dispose()
                End Using
                ZenneRixData.LoadAllData()
                Assert.Equal({"Copy of Original", "Original"}, ZenneRixData.GetScreenLayouts().Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Layout_Name"))).OrderBy(Function(n) n).ToArray())
            End Using
        End Sub

        <Fact>
        Public Sub NameCellButtonInManageLayouts_SetsTheScreensDefault_AClickOnTheNameDoesNot()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim id = AddOriginalLayout()
                ZenneRixData.GetClientSettings().Receive.DefaultScreenLayout = Nothing
                Using owner As New Form()
                    Dim dlg = OpenManageLayouts(owner)
                    dlg.Location = Drawing.Point.Empty ' on the screen, where the pointer can reach it
                    Application.DoEvents()
                    Dim view = dlg.Controls.Find("layoutsGrid", True).Single().Controls.OfType(Of DataGridView)().Single()
                    ' A click at x of the layout's name cell (row 1, under the screen's group row), where the pointer is.
                    Dim click = Sub(x As Func(Of Drawing.Rectangle, Integer))
                                    Dim r = view.GetCellDisplayRectangle(0, 1, False)
                                    Cursor.Position = view.PointToScreen(New Drawing.Point(x(r), r.Top + r.Height \ 2))
                                    GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {New DataGridViewCellEventArgs(0, 1)})
                                End Sub
                    click(Function(r) r.Left + 10)
                    Assert.Null(ZenneRixData.GetClientSettings().Receive.DefaultScreenLayout)
                    click(Function(r) r.Right - 5) ' the name cell's button
                    Assert.Equal(id, ZenneRixData.GetClientSettings().Receive.DefaultScreenLayout)
                    dlg.Dispose()
                End Using
            End Using
        End Sub
    End Class
End Namespace
