Imports Elvetix.Labels
Imports Xunit

Namespace GalnoRel

    ''' <summary>Faults met running the designer under Mono.</summary>
    Public Class GalnoRelDesignerTests

        ' The text properties dialog opens for a label whose alignment is not the default.
        <Fact>
        Public Sub TextPropertiesOpenForACentredLabel()
            Dim text As New LabelInfo With {.Text = "Mail room", .TextAlign = ContentAlignment.MiddleCenter}
            Using dlg As New Global.GalnoRel.LabelProperties(text, New Dictionary(Of LabelField, Object)())
                Assert.Equal(ContentAlignment.MiddleCenter, dlg.GetControl.TextAlign)
            End Using
        End Sub

        ' An image with no height yet (a field image) takes the typed size when its aspect ratio is kept.
        <Fact>
        Public Sub ImageWithNoHeightTakesATypedSizeWithTheAspectRatioKept()
            Using dlg As New Global.GalnoRel.ImageProperties(New ImageInfo With {.Size = New Size(120, 0)})
                Dim location = DirectCast(dlg.Controls.Find("DesignerLocationProperties21", True).Single(), Global.GalnoRel.DesignerLocationProperties2)
                location.MaintainAspectRatio = True
                location.DesignerSize = New Size(120, 60)
                Assert.Equal(New Size(120, 60), location.DesignerSize)
            End Using
        End Sub

        ' QR and Aztec previews are square symbols drawn at the scale factor, with dark modules.
        <Theory>
        <InlineData(BarcodeType.QrCode)>
        <InlineData(BarcodeType.Aztec)>
        Public Sub TwoDimensionalBarcodeIsDrawnAtItsScale(type As BarcodeType)
            Dim barcode As New BarcodeInfo With {.BarcodeType = type, .BarcodeData = "TRK-0042", .ScaleFactor = 1}
            barcode.Refresh()
            Dim oneFold = barcode.Image.Width
            barcode.ScaleFactor = 3
            barcode.Refresh()

            Dim bmp = DirectCast(barcode.Image, Bitmap)
            Assert.Equal(oneFold * 3, bmp.Width)
            Assert.Equal(bmp.Width, bmp.Height)
            Assert.Contains(Enumerable.Range(0, bmp.Width * bmp.Height), Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).R < 128)
        End Sub

        ' A PDF417 barcode at scale 2 turned by 90 degrees is drawn on its side (libgdiplus
        ' crashed the designer rotating the enlarged bitmap).
        <Fact>
        Public Sub TwoDimensionalBarcodeIsDrawnRotated()
            Dim barcode As New BarcodeInfo With {.BarcodeType = BarcodeType.PDF417, .BarcodeData = "TRK-0042", .ScaleFactor = 2}
            barcode.Refresh()
            Dim upright = barcode.Image.Size
            barcode.Rotation = 90
            barcode.Refresh()

            Assert.Equal(New Size(upright.Height, upright.Width), barcode.Image.Size)
        End Sub

        ' A circle drawn left to right prints as a ^GE from its top-left corner with a positive size.
        <Fact>
        Public Sub ZplCircleStartsAtItsTopLeftCorner()
            Dim builder As New ElvetixLabelBuilder(400, 300)
            builder.CustGraphics.Add(New DrawInfo(EntryType.Ellipse, 100, 50, 200, 100, 1, "Black"))

            Dim zpl = ZplLabelConverter.Create(builder.Label, 203, New Dictionary(Of LabelField, Object), Nothing)

            Assert.Contains("^FO203,102^GE203,101,", zpl)
        End Sub

    End Class

End Namespace
