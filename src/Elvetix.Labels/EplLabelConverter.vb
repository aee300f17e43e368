' Turns a label into EPL printer command text. Create writes a width header, then the label's
' custom line and rectangle graphics. It then writes one command per component in z-index order
' (barcodes, text or raster graphics) and ends with a print command. Every position and size goes
' through the helpers that turn hundredths of an inch into dots. Images become packed 1bpp rows
' through ConvertImageToBytes, which scales, converts and reads the bitmap memory.
' ConvertImageToPrintString turns those bytes into characters so they can be appended to the
' command text.
Imports TalriTia.Core
Imports TalriTia.Windows
Imports TalriTia.Windows.Drawing
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Runtime.InteropServices

Public Module EplLabelConverter

    ''' <summary>
    ''' Generates EPL print code building it manually.
    ''' </summary>
    Public Function Create(lbl As ElvetixLabel, dpi As Integer, templateValues As Dictionary(Of LabelField, Object), labelDataLoader As ILabelDataLoader) As String
        ' templateValues is read only for template components, so a label without template
        ' components never touches it.
        If lbl Is Nothing Then Throw New ArgumentNullException("lbl")

        Dim sb As New StringBuilder
        sb.Append(ControlChars.Lf)

        '###################################################
        'Select thermal-transfer-mode; disable cutter module
        sb.AppendLine("N")
        '###################################################

        '###################################################
        'Set printing-width of label
        Dim sizeInDots As Size = SizeToDots(lbl.Size, dpi)
        ' Width in dots. For example, a 400-hundredths label at 203 dpi gives q812.
        sb.Append("q") : sb.AppendLine(sizeInDots.Width.ToString)
        '###################################################


        ConvertCustomGraphics(sb, lbl.CustGraphics, dpi)

        ' Commands are emitted in z-index order, so later components come later in the output.
        For Each cmp As ILabelComponent In lbl.GetComponentsInZIndexOrder()
            Dim ptdots As Point = LocationToDots(cmp.Location, dpi)

            '###################################################
            'If barcode
            If TypeOf cmp Is IBarcodeComponent Then
                Dim bc = CType(cmp, IBarcodeComponent)

                Dim rot As Integer
                ' Maps the angle to EPL rotation codes 0 to 3. Any other angle leaves rot at 0.
                Select Case cmp.Rotation
                    Case 0 : rot = 0
                    Case 90 : rot = 1
                    Case 180 : rot = 2
                    Case 270 : rot = 3
                End Select

                Dim bcText As String = ""

                ' A template component with no entry in templateValues prints empty data.
                ' Convert.ToString also turns a stored Nothing into an empty string.
                If cmp.IsTemplate Then
                    If templateValues.ContainsKey(cmp.MapTo) Then
                        bcText = Convert.ToString(templateValues(cmp.MapTo))
                    End If
                Else
                    bcText = bc.BarcodeData
                End If

                ' Backslashes are escaped before quotes, so the backslashes added for quotes are
                ' not doubled again. For example, a"b\ becomes a\"b\\.
                bcText = bcText.Replace("\", "\\")
                bcText = bcText.Replace("""", "\""")

                Dim barcodeType As String = Nothing
                Dim multiplier As String = Nothing
                ' Codabar and Code128 share the same code and narrow-bar width. A type not listed
                ' here leaves barcodeType as Nothing, and the next Select then writes nothing for
                ' that component.
                Select Case bc.BarcodeType
                    Case Elvetix.Labels.BarcodeType.Codabar, Elvetix.Labels.BarcodeType.Code128
                        barcodeType = "1"
                        multiplier = "2"

                    Case Elvetix.Labels.BarcodeType.PDF417
                        barcodeType = "P"

                    Case Elvetix.Labels.BarcodeType.QR_Code
                        barcodeType = "Q"

                    Case Elvetix.Labels.BarcodeType.CODE_39
                        barcodeType = "A"

                End Select


                Select Case bc.BarcodeType
                    Case Elvetix.Labels.BarcodeType.Codabar, Elvetix.Labels.BarcodeType.Code128
                        Dim humanReadable As String = "N"
                        If bc.BarcodeShowText Then
                            humanReadable = "B"
                        End If

                        'Create standard barcode
                        sb.Append("B") 'barcode
                        sb.Append(ptdots.X) : sb.Append(",")
                        sb.Append(ptdots.Y) : sb.Append(",")
                        sb.Append(rot) : sb.Append(",")
                        sb.Append(barcodeType) : sb.Append(",")
                        sb.Append(multiplier) : sb.Append(",")
                        ' Field order is x, y, rotation, type, narrow bar, wide bar (fixed at 10),
                        ' height, human-readable flag, data.
                        sb.Append("10") : sb.Append(",")
                        ' Bar height comes from the control's height in hundredths of an inch, not
                        ' from BarHeight.
                        sb.Append(SizeToDots(bc.Size.Height, dpi)) : sb.Append(",")
                        sb.Append(humanReadable) : sb.Append(",")
                        sb.Append("""") : sb.Append(bcText) : sb.Append("""") 'data to print
                        sb.AppendLine()

                    Case Elvetix.Labels.BarcodeType.PDF417
                        'Create PDF417 barcode
                        sb.Append("b") 'bar code
                        sb.Append(ptdots.X) : sb.Append(",")
                        sb.Append(ptdots.Y) : sb.Append(",")
                        sb.Append(barcodeType) : sb.Append(",")
                        sb.Append(SizeToDots(bc.Size.Width, dpi)) : sb.Append(",")
                        sb.Append(SizeToDots(bc.Size.Height, dpi)) : sb.Append(",")
                        ' Rotation is written with an o prefix, so 90 degrees becomes o1.
                        sb.Append("o" + rot.ToString()) : sb.Append(",")
                        sb.Append("""") : sb.Append(bcText) : sb.Append("""") 'data to print
                        sb.AppendLine()

                    Case Elvetix.Labels.BarcodeType.QR_Code, Elvetix.Labels.BarcodeType.CODE_39
                        sb.Append("b") 'bar code
                        sb.Append(ptdots.X) : sb.Append(",")
                        sb.Append(ptdots.Y) : sb.Append(",")
                        sb.Append(barcodeType) : sb.Append(",")
                        ' Only position, type and module scale are written. Rotation and size are
                        ' not sent for these types.
                        sb.Append("s") : sb.Append(bc.ScaleFactor) : sb.Append(",")
                        sb.Append("""") : sb.Append(bcText) : sb.Append("""") 'data to print
                        sb.AppendLine()

                End Select
                '###################################################
            ElseIf TypeOf cmp Is ITextComponent Then
                Dim rot As Integer
                Select Case cmp.Rotation
                    Case 0 : rot = 0
                    Case 90 : rot = 1
                    Case 180 : rot = 2
                    Case 270 : rot = 3
                End Select

                Dim strText As String = String.Empty

                If cmp.IsTemplate Then
                    If templateValues.ContainsKey(cmp.MapTo) Then
                        strText = Convert.ToString(templateValues(cmp.MapTo))
                    End If
                Else
                    strText = CType(cmp, ITextComponent).Text
                End If

                ' Picks an EPL font and multipliers from the point size, with tables only for 203
                ' and 300 dpi. Any other dpi leaves font_num at 0 with multipliers 1 and 2. For
                ' example, 14 pt at 203 dpi gives font 2 at 2×2.
                Dim font_num As Integer
                Dim hMultiplier As Integer = 1, vMultiplier As Integer = 2
                Dim sizeInPoints As Single = cmp.Font.SizeInPoints
                Select Case dpi
                    Case 203

                        If sizeInPoints <= 6.5 Then
                            font_num = 1
                        ElseIf sizeInPoints <= 8.5 Then
                            font_num = 2
                        ElseIf sizeInPoints <= 11 Then
                            font_num = 3
                        ElseIf sizeInPoints <= 13 Then
                            font_num = 4
                        ElseIf sizeInPoints <= 16 Then

                            font_num = 2
                            hMultiplier = 2 : vMultiplier = 2
                        ElseIf sizeInPoints <= 19 Then
                            font_num = 1
                            hMultiplier = 3 : vMultiplier = 3

                        ElseIf sizeInPoints < 20 Then
                            font_num = 3
                            hMultiplier = 2 : vMultiplier = 2
                        ElseIf sizeInPoints <= 22 Then
                            font_num = 2
                            hMultiplier = 3 : vMultiplier = 3
                        Else
                            ' Sizes above 22 pt use font 5, and the text is uppercased for it.
                            font_num = 5
                            If strText IsNot Nothing Then
                                strText = strText.ToUpper
                            End If
                        End If
                    Case 300

                        If sizeInPoints <= 5 Then
                            font_num = 1
                        ElseIf sizeInPoints <= 7 Then
                            font_num = 2
                        ElseIf sizeInPoints <= 9 Then
                            font_num = 3
                        ElseIf sizeInPoints <= 15.5 Then
                            font_num = 4
                        Else
                            font_num = 5
                            If strText IsNot Nothing Then
                                strText = strText.ToUpper
                            End If
                        End If
                End Select

                ' Text command fields are x, y, rotation, font, horizontal and vertical
                ' multipliers, N, then the quoted text.
                sb.Append("A") : sb.Append(ptdots.X) : sb.Append(",")
                sb.Append(ptdots.Y) : sb.Append(",")
                sb.Append(rot) : sb.Append(",")
                sb.Append(font_num) : sb.Append(",")
                sb.Append(hMultiplier) : sb.Append(",")
                sb.Append(vMultiplier) : sb.Append(",")
                sb.Append("N") : sb.Append(",")
                sb.Append("""") : sb.Append(strText) : sb.Append("""")
                sb.AppendLine()

            ElseIf TypeOf cmp Is IImageComponent Then
                Dim img = CType(cmp, IImageComponent)
                Dim byt As Integer = 0, hgt As Integer = 0
                ' byt and hgt are filled by reference with the row length in bytes and the row
                ' count, which the GW header needs.
                Dim strGW As String = ConvertImageToPrintString(img.Image, img.Size, dpi, byt, hgt)

                sb.Append("GW") : sb.Append(ptdots.X) : sb.Append(",")
                sb.Append(ptdots.Y) : sb.Append(",")
                sb.Append(byt) : sb.Append(",")
                sb.Append(hgt) : sb.Append(",")
                ' The raster bytes follow the header directly as characters, with no quoting or
                ' escaping.
                sb.Append(strGW)
                sb.AppendLine()

            End If
        Next

        ' Every label is printed as a single copy.
        Dim copyCount As Integer = 1

        '#######################
        sb.Append("P") : sb.Append(copyCount) : sb.AppendLine()
        '#######################

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Converts an image to a string printer code.
    ''' </summary>
    ''' <param name="bmp">The image to convert. This should be a monochrome image with a depth of 1bpp.</param>
    ''' <param name="sizeInHundredthsOfInch">Width and height of the image object are expected to be in 1/100 inch.</param>
    ''' <param name="dpi">Desired dots (pixels) per inch.</param>
    Friend Function ConvertImageToPrintString(bmp As Bitmap, sizeInHundredthsOfInch As Size, dpi As Integer, ByRef bytesPerLine As Integer, ByRef height As Integer) As String
        ' Each byte is decoded as one code-page 1252 character, so the raster can be carried
        ' inside the command string.
        Return Encoding.GetEncoding(1252).GetString(ConvertImageToBytes(bmp, sizeInHundredthsOfInch, dpi, bytesPerLine, height))
    End Function

    ''' <summary>
    ''' Converts an image to 1bpp printer bytes.
    ''' </summary>
    ''' <param name="bmp">The image to convert. This should be a monochrome image with a depth of 1bpp.</param>
    ''' <param name="sizeInHundredthsOfInch">Width and height of the image object are expected to be in 1/100 inch.</param>
    ''' <param name="dpi">Desired dots (pixels) per inch.</param>
    Friend Function ConvertImageToBytes(bmp As Bitmap, sizeInHundredthsOfInch As Size, dpi As Integer, ByRef bytesPerLine As Integer, ByRef height As Integer) As Byte()
        ' Throws ArgumentNullException for Nothing.
        If bmp Is Nothing Then Throw New ArgumentNullException("bmp")
        ' Lock a 1 bbp bitmap.
        Dim disposeBmp As Boolean = False
        Dim bmpData As BitmapData = Nothing
        Dim bmpScaled As Bitmap = Nothing
        Try
            'Scale the image to its size in dots
            Dim sizeInDots As Size = ConverterHelper.SizeToDots(sizeInHundredthsOfInch, dpi)
            bmpScaled = ConverterHelper.ScaleImage(bmp, sizeInDots, Color.White)

            If bmpScaled.PixelFormat <> PixelFormat.Format1bppIndexed Then
                ' ScaleImage returns a new 32bpp bitmap, so this conversion runs on every
                ' call. bmp now refers to the converted copy, and disposeBmp marks it for disposal
                ' in Finally.
                bmp = PcxConverter.ConvertTo1bppBitmap(bmpScaled)
                bmpScaled.Dispose() : bmpScaled = Nothing 'dispose of the scaled temporary bitmap.
                disposeBmp = True
            End If
            ' bmp is locked as 1bpp, so each bit of row data is one pixel.
            bmpData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format1bppIndexed)

            ' Declare an array to hold the bytes of the bitmap.
            Dim numBytesInLine As Integer = bmp.Width \ 8
            ' A value of 8 means the width is a multiple of 8 and no padding is needed. The masks
            ' computed below (1 to 127) never equal 8.
            Dim xtraBits As Byte = 8
            If (bmp.Width Mod 8) <> 0 Then
                numBytesInLine = (bmp.Width \ 8) + 1
                xtraBits = bmp.Width Mod 8 'this represents the number of used bits in the last byte
                'set the unused bits of the last byte to 1
                Dim mask = 255 >> (xtraBits And 7)
                xtraBits = Convert.ToByte(mask)
            End If
            ' Holds the rows packed back to back, with no stride padding.
            Dim bits(bmpData.Height * numBytesInLine - 1) As Byte
            Dim line(numBytesInLine - 1) As Byte
            Dim index As Integer = 0
            ' Stride can be larger than numBytesInLine because of row alignment. The loop
            ' therefore copies only the used bytes of each row and steps the pointer by Stride.
            Dim Scan0 As IntPtr = bmpData.Scan0

            ' Process the pixels in a single loop.
            For i As Integer = 0 To bmpData.Height - 1
                ' Copy the pixels from the BitMap data into a 1bbp array.
                Marshal.Copy(Scan0, line, 0, line.Length)
                'Add the unused bits to the end of the last byte associated with this line.
                If xtraBits <> 8 Then line(line.Length - 1) = line(line.Length - 1) Or xtraBits
                'Copy the bits in this line to the master byte array.
                Array.Copy(line, 0, bits, index, line.Length)
                ' Increment the Scan0 index to the beginning of the next line of pixels.
                Scan0 = New IntPtr(Scan0.ToInt64() + bmpData.Stride)
                index += line.Length
            Next
            ' Row length and row count are returned through ByRef so the caller can write the GW
            ' header.
            bytesPerLine = numBytesInLine
            height = bmpData.Height
            Return bits
        Catch ex As Exception
            ' Rethrows without changing the stack trace. The Finally block still unlocks the
            ' bitmap and disposes the converted copy.
            Throw
        Finally
            'Unlock bits
            If bmpData IsNot Nothing Then bmp.UnlockBits(bmpData)
            If disposeBmp Then
                bmp.Dispose()
                bmp = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' A missing graphics array produces no output.
    ''' </summary>
    Private Sub ConvertCustomGraphics(sb As StringBuilder, graphics() As DrawInfo, dpi As Integer)
        If graphics IsNot Nothing Then
            For Each graphic In graphics
                ConvertCustomGraphic(sb, graphic, dpi)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only Line and Rectangle types produce commands. Other types and Nothing entries are skipped.
    ''' Line width is converted from hundredths of an inch to dots like the coordinates.
    ''' </summary>
    Private Sub ConvertCustomGraphic(sb As StringBuilder, graphic As DrawInfo, dpi As Integer)
        If graphic IsNot Nothing Then
            Dim ptStart = LocationToDots(graphic.StartPoint, dpi)
            Dim ptEnd = LocationToDots(graphic.EndPoint, dpi)
            Select Case graphic.Type

                Case EntryType.Line
                    WriteLineCommand(sb, ptStart, ptEnd, SizeToDots(Convert.ToInt32(graphic.Width), dpi))

                ' A rectangle is drawn as four lines: two from the start corner and two from the
                ' end corner. For example, corners (10,10) and (50,30) give edges x=10, y=10, x=50
                ' and y=30.
                Case EntryType.Rectangle
                    Dim lineWidthInDots = SizeToDots(Convert.ToInt32(graphic.Width), dpi)
                    'We will generate lines for Sides 1 & 2
                    WriteLineCommand(sb, New Point(ptStart.X, ptStart.Y), New Point(ptStart.X, ptEnd.Y), lineWidthInDots)
                    WriteLineCommand(sb, New Point(ptStart.X, ptStart.Y), New Point(ptEnd.X, ptStart.Y), lineWidthInDots)
                    'We will generate lines for Sides 3 & 4
                    WriteLineCommand(sb, New Point(ptEnd.X, ptEnd.Y), New Point(ptEnd.X, ptStart.Y), lineWidthInDots)
                    WriteLineCommand(sb, New Point(ptEnd.X, ptEnd.Y), New Point(ptStart.X, ptEnd.Y), lineWidthInDots)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes an EPL LS line command: start x and y, thickness, then end x and y.
    ''' </summary>
    Private Sub WriteLineCommand(sb As StringBuilder, pt1 As Point, pt2 As Point, widthInDots As Integer)
        sb.Append("LS") : sb.Append(pt1.X) : sb.Append(",")
        sb.Append(pt1.Y) : sb.Append(",")
        sb.Append(widthInDots) : sb.Append(",")
        sb.Append(pt2.X) : sb.Append(",")
        sb.Append(pt2.Y)
        sb.AppendLine()
    End Sub

End Module
