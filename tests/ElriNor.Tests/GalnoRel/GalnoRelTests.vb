Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Threading
Imports Elvetix.Contracts.Data.Labels
Imports Elvetix.Labels
Imports Xunit

Namespace GalnoRel

    ''' <summary>
    ''' The label designer's jobs; the save test runs against the stand-in server. The print test needs
    ''' the CUPS queue "labelq" writing to /tmp/labelq.out (see README, label printer stand-in).
    ''' </summary>
    Public Class GalnoRelTests

        Private Const QueueName As String = "labelq"
        Private Const QueueFile As String = "/tmp/labelq.out"

        ''' <summary>A label as the designer builds it: a text, a Code 128 barcode and a line.</summary>
        Private Shared Function BuildLabel(withBarcode As Boolean) As ElvetixLabel
            Dim builder As New ElvetixLabelBuilder(New Size(400, 300))
            builder.PreviewImage = New Bitmap(400, 300)

            Dim text As New LabelInfo()
            text.Text = "Mail room"
            text.Location = New Point(10, 20)
            builder.Components.Add(text)

            If withBarcode Then
                Dim barcode As New BarcodeInfo()
                barcode.BarcodeType = BarcodeType.Code_128
                barcode.BarcodeData = "PKG-0042"
                barcode.Location = New Point(10, 80)
                builder.Components.Add(barcode)
            End If

            builder.CustGraphics.Add(New DrawInfo(EntryType.Line, 5, 150, 390, 150, 2, "Black"))
            Return builder.Label
        End Function

        ' The size dialog of New and Resize works in hundredths of an inch.
        <Fact>
        Public Sub LabelSizeDialogKeepsStandardAndCustomSizes()
            Using dlg As New Global.GalnoRel.LabelSizeDialog()
                dlg.LabelSize = New Size(400, 600)
                Assert.Equal(New Size(400, 600), dlg.LabelSize)

                dlg.LabelSize = New Size(425, 110)
                Assert.Equal(New SizeF(4.25F, 1.1F), dlg.CustomSizeInches)
                Assert.Equal(New Size(425, 110), dlg.LabelSize)
            End Using
        End Sub

        ' Export writes the label as .ibl bytes, Import reads the same components back.
        <Fact>
        Public Sub ExportedLabelImportsWithTheSameComponents()
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "galnorel-test.ibl")
            Using stream As New MemoryStream()
                ElvetixLabelFileHelper.Save(BuildLabel(True), stream)
                File.WriteAllBytes(path, stream.ToArray())
            End Using

            Dim loaded As ElvetixLabel = Elvetix.Labels.FileUtilities.FileUtilities.LoadFromFile(path)

            Assert.Equal(New Size(400, 300), loaded.Size)
            Dim text = loaded.Components.OfType(Of LabelInfo)().Single()
            Assert.Equal("Mail room", text.Text)
            Assert.Equal(New Point(10, 20), text.Location)
            Dim barcode = loaded.Components.OfType(Of BarcodeInfo)().Single()
            Assert.Equal(BarcodeType.Code_128, barcode.BarcodeType)
            Assert.Equal("PKG-0042", barcode.BarcodeData)
            Dim line = loaded.CustGraphics.Single()
            Assert.Equal(EntryType.Line, line.Type)
            Assert.Equal(New Point(390, 150), New Point(line.EndX, line.EndY))
        End Sub

        ' After FILE > New, Save... asks for a name; choosing a stored label there and answering
        ' Cancel to its overwrite question keeps the dialog open and the stored label as it was.
        <Fact>
        Public Sub SaveOfANewLabelOverAStoredOneCanBeCancelled()
            Using session As New UI.StandinSession()
                session.LogIn()
                Dim labelId As Integer
                Using ms As New MemoryStream()
                    ElvetixLabelFileHelper.Save(BuildLabel(False), ms)
                    labelId = ElriNor.Core.ZenneRixData.UpdateLabel(New LabelRecord With {.Name = "Mail room", .Description = "", .Data = ms.ToArray()})
                End Using
                Dim stored = session.Server.Store.Labels(labelId)
                Using designer As New Global.GalnoRel.IntraDesigner(), answer As New Windows.Forms.Timer With {.Interval = 200}
                    designer.Show()
                    designer.LoadLabel(labelId)
                    Dim overwriteAsked = False, stayedOpen = False
                    AddHandler answer.Tick,
                        Sub()
                            Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                            Dim addLabel = TryCast(dialog, Global.GalnoRel.AddLabelDialog)
                            If TypeOf dialog Is Global.GalnoRel.LabelSizeDialog Then
                                dialog.DialogResult = DialogResult.OK
                            ElseIf addLabel IsNot Nothing AndAlso Not overwriteAsked Then
                                overwriteAsked = True
                                DirectCast(addLabel.Controls.Find("LabelSelectionControl1", True).Single(), Global.GalnoRel.LabelSelectionControl).ActiveLabelId = labelId
                                DirectCast(addLabel.Controls.Find("ceOverwrite", True).Single(), CheckBox).Checked = True
                                ' Clicked after this tick returns: the timer ticks again only then, to answer the question.
                                addLabel.BeginInvoke(New Action(AddressOf DirectCast(addLabel.Controls.Find("OkButton", True).Single(), Button).PerformClick))
                            ElseIf addLabel IsNot Nothing Then
                                stayedOpen = True
                                dialog.DialogResult = DialogResult.Cancel
                            ElseIf dialog IsNot Nothing Then
                                dialog.DialogResult = DialogResult.Cancel ' a question: Cancel (or No)
                            End If
                        End Sub
                    answer.Start()
                    Application.DoEvents() ' the stand-in builds the menus once the window has its handle
                    ClickFileMenu(designer, "NewLabel")
                    ClickFileMenu(designer, "Save")

                    Assert.True(stayedOpen)
                    Assert.Same(stored, session.Server.Store.Labels(labelId))
                End Using
            End Using
        End Sub

        Private Shared Sub ClickFileMenu(designer As Form, key As String)
            Dim file = DirectCast(designer.MainMenuStrip.Items(0), ToolStripMenuItem)
            file.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) TryCast(i.Tag, Infragistics.Win.UltraWinToolbars.ToolBase)?.Key = key).PerformClick()
        End Sub

        ' ZPL direct printing sends what ZplLabelConverter makes to the printer queue.
        <Fact>
        Public Sub ZplPrintDeliversTheConvertedLabelToTheQueue()
            If File.Exists(QueueFile) Then File.Delete(QueueFile)
            Dim label = BuildLabel(False)
            Dim values As New Dictionary(Of LabelField, Object)()

            Global.GalnoRel.LabelPrinter.PrintMethod = LabelPrintMethod.ZebraProgPrint
            Global.GalnoRel.LabelPrinter.PrinterName = QueueName
            Assert.True(Global.GalnoRel.LabelPrinter.LoadLabel(label))
            Global.GalnoRel.LabelPrinter.PrintLabel(values)
            Global.GalnoRel.LabelPrinter.Close()

            Dim settings As New PrinterSettings()
            settings.PrinterName = QueueName
            Dim expected = ZplLabelConverter.Create(label, settings.DefaultPageSettings.PrinterResolution.X, values, Nothing)

            Dim deadline = DateTime.Now.AddSeconds(15)
            Do While (Not File.Exists(QueueFile) OrElse New FileInfo(QueueFile).Length < expected.Length) AndAlso DateTime.Now < deadline
                Thread.Sleep(200)
            Loop
            Assert.Equal(expected, File.ReadAllText(QueueFile, Encoding.GetEncoding(1252)))
        End Sub

    End Class

End Namespace
