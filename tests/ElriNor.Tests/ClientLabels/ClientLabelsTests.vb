Imports System.IO
Imports System.Text
Imports System.Threading
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Labels
Imports Elvetix.Labels
Imports ElriNor.Core
Imports ElriNor.DataModels
Imports Xunit

Namespace ClientLabels
    ''' <summary>Needs the CUPS queue "labelq" writing to /tmp/labelq.out (README, label printer stand-in).</summary>
    <Collection("Client")>
    Public Class ClientLabelsTests

        ' With label printing on, submitting prints the screen's label; ZPL direct sends it to the
        ' queue with the template field holding the submitted item's id.
        <Fact>
        Public Sub SubmitPrintsZplLabelWithTheItemsId()
            Using session As New UI.StandinSession()
                session.LogIn()
                ' Builds a 400 by 200 label whose only component is a template text field mapped
                ' to the item id, saves it to a stream and stores it with
                ' ZenneRixData.UpdateLabel; the returned id is what the receive mode's print
                ' settings point at below.
                Dim builder As New ElvetixLabelBuilder(400, 200)
                builder.PreviewImage = New Bitmap(40, 20)
                builder.Components.Add(New LabelInfo With {.IsTemplate = True, .MapTo = New LabelField(LabelTemplateKey.AssetId), .Location = New Point(10, 10), .Size = New Size(300, 30)})
                Dim labelId As Integer
                Using ms As New MemoryStream()
                    ElvetixLabelFileHelper.Save(builder.Label, ms)
                    labelId = ZenneRixData.UpdateLabel(New LabelRecord With {.Name = "Client label test", .Description = "", .Data = ms.ToArray()})
                End Using

                ' A fresh random suffix keeps the id unique, so a match in the shared output file
                ' can only come from this run's label.
                Dim itemId = "ZPL-" & Guid.NewGuid().ToString("N").Substring(0, 10)
                Dim manifest As New AssetManifest With {.Mode = DesktopClientProcessType.Receive, .Status = "Received"}
                With manifest.Settings.GetModeSettings(DesktopClientProcessType.Receive).PrintLabelSettings
                    .Enabled = True
                    .LabelId = labelId
                    .PrinterName = "labelq"
                    .Copies = 1
                End With
                ' ZebraProgPrint sends the label to the queue as ZPL text, which is why the output
                ' file can be searched for the id as plain text.
                Global.GalnoRel.LabelPrinter.PrintMethod = LabelPrintMethod.ZebraProgPrint
                manifest.AssetId = itemId
                ' Submit is what prints, so the item must be accepted first.
                Assert.Equal(InvalidManifestAddAssetReason.None, manifest.AddAsset())

                Assert.Equal(SubmitErrorReason.None, manifest.Submit())

                ' The output file appears only after the CUPS queue handles the job, so the file
                ' is polled every 200 ms for up to 15 seconds, stopping as soon as the id shows
                ' up.
                Dim deadline = DateTime.Now.AddSeconds(15)
                Dim printed As String = ""
                Do
                    Thread.Sleep(200)
                    If File.Exists("/tmp/labelq.out") Then printed = File.ReadAllText("/tmp/labelq.out", Encoding.GetEncoding(1252))
                Loop Until printed.Contains(itemId) OrElse DateTime.Now > deadline
                ' In ZPL, ^FD and ^FS enclose a field's data, so this shows that the template
                ' field itself carried the submitted id.
                Assert.Contains("^FD" & itemId & "^FS", printed)
            End Using
        End Sub

    End Class
End Namespace
