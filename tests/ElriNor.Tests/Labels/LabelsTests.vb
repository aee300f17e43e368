Imports System.IO
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Labels
Imports Xunit

Namespace Labels

    Public Class LabelsTests

        ' A 4 x 2 inch label (hundredths of an inch) with a text, a Code 128 barcode and a line.
        Private Shared Function BuildLabel() As ElvetixLabelBuilder
            ' The builder's sizes are in hundredths of an inch, so 400 by 200 is a 4 by 2 inch
            ' label.
            Dim builder As New ElvetixLabelBuilder(400, 200)
            builder.PreviewImage = New Bitmap(40, 20)

            Dim text As New LabelInfo With {.Key = "Text1", .Text = "Hello", .Location = New Point(50, 20), .Size = New Size(150, 30)}
            text.Font = New Font(FontFamily.GenericSansSerif, 10.0F)
            builder.Components.Add(text)

            ' The barcode's InitialZIndex is set to 1 so that it stacks above the text.
            Dim barcode As New BarcodeInfo With {.Key = "Barcode1", .BarcodeType = BarcodeType.Code128, .BarcodeData = "ABC123", .Location = New Point(50, 80), .InitialZIndex = 1}
            builder.Components.Add(barcode)

            builder.CustGraphics.Add(New DrawInfo(EntryType.Line, 10, 10, 200, 10, 1, "Black"))
            Return builder
        End Function

        <Fact>
        Public Sub SavedIblFileLoadsBackWithTheSameComponents()
            Dim builder = BuildLabel()
            ' An image element with no picture yet comes before the one with a picture.
            builder.Components.Add(New ImageInfo With {.Key = "Image0", .Location = New Point(300, 100), .Size = New Size(40, 40)})
            builder.Components.Add(New ImageInfo With {.Key = "Image1", .Location = New Point(300, 20), .Size = New Size(40, 40), .Image = New Bitmap(8, 8)})
            Dim label = builder.Label

            ' A GUID file name keeps parallel or leftover runs from sharing a file.
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ibl")
            Using fs As New FileStream(file, FileMode.Create)
                ElvetixLabelFileHelper.Save(label, fs)
            End Using
            Dim loaded = Elvetix.Labels.FileUtilities.FileUtilities.LoadFromFile(file)
            IO.File.Delete(file)

            Assert.Equal(New Size(400, 200), loaded.Size)
            ' The component types must match position by position, so the order text, barcode,
            ' image, image survives the save.
            Assert.Equal(label.Components.Select(Function(c) c.GetType()), loaded.Components.Select(Function(c) c.GetType()))
            Dim text = DirectCast(loaded.Components(0), LabelInfo)
            Assert.Equal("Hello", text.Text)
            Assert.Equal(New Point(50, 20), text.Location)
            Dim barcode = DirectCast(loaded.Components(1), BarcodeInfo)
            Assert.Equal("ABC123", barcode.BarcodeData)
            Assert.Equal(BarcodeType.Code128, barcode.BarcodeType)
            Assert.Equal("Barcode1", barcode.Key)
            Assert.Null(DirectCast(loaded.Components(2), ImageInfo).Image)
            Assert.Equal(New Size(8, 8), DirectCast(loaded.Components(3), ImageInfo).Image.Size)
            Dim line = Assert.Single(loaded.CustGraphics)
            Assert.Equal(EntryType.Line, line.Type)
            Assert.Equal(New Point(200, 10), line.EndPoint)
        End Sub

        <Fact>
        Public Sub ZplAndEplConvertersWriteTextBarcodeAndLine()
            Dim label = BuildLabel().Label

            Dim zpl = ZplLabelConverter.Create(label, 203, New Dictionary(Of LabelField, Object), Nothing)
            Assert.StartsWith("^XA", zpl)
            ' At 203 dpi the expected values are hundredths of an inch times 2.03, rounded: 10
            ' becomes 20, and the line's width of 190 becomes 386.
            Assert.Contains("^FO20,20^GB386,0,2,B,0^FS", zpl)
            ' Position 50 by 20 becomes 102 by 41 (101.5 and 40.6 rounded), and the 10-point font
            ' is 28 dots high, since 10/72 inch times 203 is about 28.2.
            Assert.Contains("^FO102,41^A0N,28^FDHello^FS", zpl)
            ' The barcode's y of 80 gives 162 dots (162.4 rounded).
            Assert.Contains("^FO102,162^BCN,", zpl)
            Assert.Contains("^FDABC123^FS", zpl)
            Assert.Contains("^XZ", zpl)

            Dim epl = EplLabelConverter.Create(label, 203, New Dictionary(Of LabelField, Object), Nothing)
            ' q812 is the label width, 400 hundredths at 203 dpi.
            Assert.Contains("q812", epl)
            ' In the EPL line command the end x is 406, which is the line's end at 200 hundredths.
            Assert.Contains("LS20,20,2,406,20", epl)
            Assert.Contains("A102,41,0,3,1,2,N,""Hello""", epl)
            Assert.Contains("B102,162,0,1,2,10,", epl)
            Assert.Contains(",N,""ABC123""", epl)
            Assert.Contains("P1", epl)
        End Sub

        <Fact>
        Public Sub ZplDiagonalLineDrawnRightToLeftKeepsItsSlope()
            Dim builder As New ElvetixLabelBuilder(400, 200)
            ' Both drawn from the right end: the first rises to the right (/), the second falls (\).
            builder.CustGraphics.Add(New DrawInfo(EntryType.Line, 200, 10, 10, 100, 1, "Black"))
            builder.CustGraphics.Add(New DrawInfo(EntryType.Line, 200, 100, 10, 10, 1, "Black"))

            Dim zpl = ZplLabelConverter.Create(builder.Label, 203, New Dictionary(Of LabelField, Object), Nothing)

            ' Both lines expect the same box, 386 by 183 from the top-left corner 20,20 (90
            ' hundredths is 182.7 dots), so only the final R or L tells the slopes apart.
            Assert.Contains("^FO20,20^GD386,183,2,B,R^FS" & Environment.NewLine & "^FO20,20^GD386,183,2,B,L^FS", zpl)
        End Sub

        <Fact>
        Public Sub LabelXmlWriterOnAStreamWritesALabelElementThatReadsBack()
            Using ms As New MemoryStream()
                ' Call is needed to run a method on a New expression as a statement.
                Call New LabelXmlWriter(ms).Write(BuildLabel().Label)

                Dim root = XElement.Load(New MemoryStream(ms.ToArray()))
                Assert.Equal("400", root.@width)
                Assert.Equal("200", root.@height)
                ' Only the text and barcode appear as child elements, and the drawn line does not.
                Assert.Equal({"text", "barcode"}, root.Elements().Select(Function(e) e.Name.LocalName))
            End Using
        End Sub

        <Fact>
        Public Sub TemplateFieldIsFilledFromTheItemsValues()
            Dim asset As New AssetRecord With {.AssetID = "TRK-0042", .DestinationID = "EMP-1002"}
            asset.ItemVars.Add(3, "Fragile")
            ' The lambda passed last supplies the profile name, which is why the ProfileName field
            ' below prints "Main".
            Dim values = New LabelValuesBuilder(Nothing, Nothing, Nothing, Function() "Main").GetAssetTemplateValues(New AssetLabelInput With {.Asset = asset})

            Dim builder As New ElvetixLabelBuilder(400, 200)
            ' Each template field prints the value looked up for its LabelField in the values
            ' dictionary instead of its own Text.
            builder.Components.Add(New LabelInfo With {.IsTemplate = True, .MapTo = New LabelField(LabelTemplateKey.AssetId), .Location = New Point(10, 10)})
            ' An older file names the field by its caption; it maps to item var 3.
            builder.Components.Add(New LabelInfo With {.IsTemplate = True, .MapTo = LabelField.GetLabelFieldFromKey("(ItemVarValue3)"), .Location = New Point(10, 50)})
            builder.Components.Add(New LabelInfo With {.IsTemplate = True, .MapTo = New LabelField(LabelTemplateKey.DestinationId), .Location = New Point(10, 90)})
            builder.Components.Add(New LabelInfo With {.IsTemplate = True, .MapTo = New LabelField(LabelTemplateKey.ProfileName), .Location = New Point(10, 130)})
            Dim zpl = ZplLabelConverter.Create(builder.Label, 203, values, Nothing)

            ' Each mapped field must appear as its own ^FD data field filled from the asset
            ' record, its item var, or the profile name.
            Assert.Contains("^FDTRK-0042^FS", zpl)
            Assert.Contains("^FDFragile^FS", zpl)
            Assert.Contains("^FDEMP-1002^FS", zpl)
            Assert.Contains("^FDMain^FS", zpl)
        End Sub

    End Class

End Namespace
