Imports System.Reflection
Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace Devices
    <Collection("Client")>
    Public Class TouchSignatureTests

        ''' <summary>
        ''' The OnMouse* handlers are Protected, so they are found on Control by reflection, and
        ''' invoking that virtual method runs the pad's own override.
        ''' </summary>
        Private Shared Sub Mouse(pad As Control, handler As String, x As Integer, y As Integer)
            GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pad, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        End Sub

        <Fact>
        Public Sub SignatureDrawnWithTheMouse_IsSentWithTheSubmittedItem()
            Using session As New UI.StandinSession()
                session.LogIn()
                Using pad As New Global.Elvetix.Core.Win.UI.Controls.TouchSignatureControl() With {.Size = New Size(400, 160), .AcquireSigEnabled = True}
                    Mouse(pad, "OnMouseDown", 20, 80)
                    ' The loop makes a zigzag of 36 points, from x 30 to 380 in steps of 10, with
                    ' y at 40 when x is a multiple of 20 and at 120 otherwise.
                    For x = 30 To 380 Step 10
                        Mouse(pad, "OnMouseMove", x, If(x Mod 20 = 0, 40, 120))
                    Next
                    Mouse(pad, "OnMouseUp", 380, 80)
                    Assert.True(pad.HasSignature)

                    Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                    manifest.AssetId = "SIG-TEST-0001"
                    Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())
                    ' The signature is rendered on a white background at the pad's own size, so
                    ' the ink is the only dark content.
                    manifest.Signature = pad.CreateBitmap(Color.White, New Size(400, 160))
                    Assert.Equal(SubmitErrorReason.None, manifest.Submit())

                    Dim stored = session.Server.Store.Assets.Single(Function(a) a.Record.AssetID = "SIG-TEST-0001").Latest
                    ' The stored record keeps only SignatureID, and the image bytes are looked up
                    ' under that id in the server's file store.
                    Using img As New Bitmap(New IO.MemoryStream(session.Server.Store.Files(stored.SignatureID).Data))
                        ' Every pixel is checked, and one counts as ink when its brightness is
                        ' below 0.5.
                        Dim inked = Enumerable.Range(0, img.Width).Sum(Function(x) Enumerable.Range(0, img.Height).Count(Function(y) img.GetPixel(x, y).GetBrightness() < 0.5F))
                        Assert.True(inked > 100, "the stored signature has " & inked & " dark pixels")
                    End Using
                End Using
            End Using
        End Sub

        ' Two strokes on the ePad with the pen lifted between them: the signature has no line
        ' across the gap where the pen was up.
        <Fact>
        Public Sub EPadSignature_HasNoLineWhereThePenWasLifted()
            Using sig As New Global.ElriNor.UI.Signature.EPadInkSigCapControl() With {.Width = 400}
                ' ResizeMyself is called after the width is set, before the pad is located and
                ' sized.
                sig.ResizeMyself()
                ' Single fails unless the control holds exactly one AxGIIEPad child.
                Dim pad = sig.Controls.OfType(Of AxGIIEPADLib.AxGIIEPad)().Single()
                pad.Size = New Size(400, 200)
                ' The first stroke runs from x 20 to 80 and the second from 320 to 380, both at y
                ' 100, with a mouse-up between them.
                Mouse(pad, "OnMouseDown", 20, 100)
                Mouse(pad, "OnMouseMove", 80, 100)
                Mouse(pad, "OnMouseUp", 80, 100)
                Mouse(pad, "OnMouseDown", 320, 100)
                Mouse(pad, "OnMouseMove", 380, 100)
                Mouse(pad, "OnMouseUp", 380, 100)
                Assert.True(sig.HasSignature)

                Using img = DirectCast(sig.GetImage(), Bitmap)
                    ' Enumerable.Range(x0, x1 - x0) covers columns x0 through x1 - 1, so inked(30,
                    ' 70) counts columns 30 to 69.
                    Dim inked = Function(x0 As Integer, x1 As Integer) Enumerable.Range(x0, x1 - x0).Sum(Function(x) Enumerable.Range(0, img.Height).Count(Function(y) img.GetPixel(x, y).GetBrightness() < 0.5F))
                    Assert.True(inked(30, 70) > 0, "the first stroke is missing")
                    Assert.True(inked(330, 370) > 0, "the second stroke is missing")
                    ' Columns 120 to 279 lie well inside the gap between the strokes, so no dark
                    ' pixel may appear there.
                    Assert.Equal(0, inked(120, 280))
                End Using
            End Using
        End Sub

    End Class
End Namespace
