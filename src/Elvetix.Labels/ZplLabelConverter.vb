' Turns an ElvetixLabel into one ZPL string framed by ^XA and ^XZ, converting positions and sizes
' to printer dots with ConverterHelper at the given dpi. Custom graphics are written first as ^GD,
' ^GB or ^GE commands. Components follow in ascending InitialZIndex order, each opened with ^FO at
' its location and followed by a barcode, text or ^GFA image field. Template components take their
' value from templateValues, keyed by MapTo. Images go through ConvertImageToBytes, which scales
' them, reduces them to one bit per pixel and packs the rows into bytes.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text

Imports TalriTia.Core
Imports TalriTia.Windows.Drawing
Imports System.Drawing.Drawing2D

Imports Elvetix.Labels.LabelUtilities

''' <summary>
''' The Zpl Label Converter utility provides features for converting
''' labels in the Elvetix format to the Zpl format.
''' </summary>
Public Module ZplLabelConverter
	Public Function Create(ByVal lbl As ElvetixLabel, ByVal dpi As Integer, ByVal templateValues As Dictionary(Of LabelField, Object), ByVal labelDataLoader As ILabelDataLoader) As String
		If lbl Is Nothing Then
			Throw New ArgumentNullException("lbl")
		End If

		Dim firstSb As New StringBuilder()

		' Begin Format
		firstSb.AppendLine("^XA")

		' ^LH moves the label home, so every ^FO below lands 25,20 dots further in on the printer.
		firstSb.AppendLine("^LH25,20")

		Dim labelSize As Size = ConverterHelper.SizeToDots(lbl.Size, dpi)

		' Handle Custom Graphics
		ConvertCustomGraphics(firstSb, lbl.CustGraphics, dpi)

		' Handle Label Components
		' Add Components in Z order (sort by zindex)
		Dim zIndexOrderedComponents As ILabelComponent() = lbl.GetComponentsInZIndexOrder()
		' GetComponentsInZIndexOrder sorts a copy with Array.Sort, which is not stable, so
		' components with equal InitialZIndex may come out in any relative order.
		For Each lcomp As ILabelComponent In zIndexOrderedComponents
			Dim locationInDots As Point = ConverterHelper.LocationToDots(lcomp.Location, dpi)

			' ^FO is written without a line break so the type-specific command that follows shares
			' its line.
			firstSb.Append("^FO")
			firstSb.Append(locationInDots.X)
			firstSb.Append(",")
			firstSb.Append(locationInDots.Y)

			If TypeOf lcomp Is IBarcodeComponent Then
				Dim bComp As IBarcodeComponent = CType(lcomp, IBarcodeComponent)

				Dim orientation As String = "N"
				' Only the four right angles map to ZPL orientations; any other rotation, such as
				' 45, keeps the default N.
				Select Case lcomp.Rotation
					Case 0
						orientation = "N"
						Exit Select
					Case 90
						orientation = "R"
						Exit Select
					Case 180
						orientation = "I"
						Exit Select
					Case 270
						orientation = "B"
						Exit Select
				End Select

				Dim encodeString As String = ""

				If lcomp.IsTemplate Then
					' Look up the template
					If templateValues.ContainsKey(lcomp.MapTo) Then
						' Convert.ToString turns a Nothing value into an empty string, and a key
						' missing from templateValues also leaves the field empty. templateValues
						' is read only for template components.
						encodeString = Convert.ToString(templateValues(lcomp.MapTo))
					End If
				Else
					encodeString = bComp.BarcodeData
				End If

				Select Case bComp.BarcodeType
					Case BarcodeType.Code39, BarcodeType.Code39Checksum
						Dim printInterpretationLine As String = "N"
						If bComp.BarcodeShowText Then
							printInterpretationLine = "Y"
						End If

						Dim checksum As String = "N"

						If bComp.BarcodeIncludeChecksumDigit Then
							checksum = "Y"
						End If

						Dim textHeightInDots As Integer = 0

						If bComp.BarcodeShowText Then
							' Only the ByRef dot height is used here, to take the 9 point
							' interpretation text off the bar height. At 203 dpi that is 9 × 203 /
							' 72 = 25.375, rounded to 25 dots. The returned font command is
							' discarded.
							CreateScaleableFontCommand(dpi, 0, 9.0F, textHeightInDots)
						End If

						Dim heightInDots As Integer = ConverterHelper.SizeToDots(bComp.Size.Height, dpi)

						heightInDots -= textHeightInDots

						Dim barcodeCommand As String = "C"

						' The fields, in order, are orientation, bar height in dots,
						' interpretation line Y/N, a fixed N, checksum Y/N and a fixed A.
						firstSb.Append("^B")
						firstSb.Append(barcodeCommand)
						firstSb.Append(orientation)
						firstSb.Append(",")
						firstSb.Append(heightInDots)
						firstSb.Append(",")
						firstSb.Append(printInterpretationLine)
						firstSb.Append(",")
						firstSb.Append("N")
						firstSb.Append(",")
						firstSb.Append(checksum)
						firstSb.Append(",")
						firstSb.AppendLine("A")

						firstSb.AppendLine(ZplCommands.CreateFieldCommand(encodeString))
						Exit Select

					Case BarcodeType.QRCode
						' ^BQ takes orientation, then model 2 and magnification 10. The data is
						' written with CreateQrCodeFieldCommand rather than the plain field
						' command.
						firstSb.Append("^BQ")
						firstSb.Append(orientation)
						firstSb.Append(",")
						firstSb.Append("2")
						firstSb.Append(",")
						firstSb.Append(10)

						firstSb.AppendLine(ZplCommands.CreateQrCodeFieldCommand(encodeString))
						Exit Select
				End Select
			ElseIf TypeOf lcomp Is ITextComponent Then
				Dim tComp As ITextComponent = CType(lcomp, ITextComponent)

				Dim text As String = String.Empty

				If lcomp.IsTemplate Then
					' Look up the template
					If templateValues.ContainsKey(lcomp.MapTo) Then
						text = Convert.ToString(templateValues(lcomp.MapTo))
					End If
				Else
					text = tComp.Text
				End If

				' SizeInPoints gives the same figure whatever unit the Font was created in.
				Dim fontSizeInPoints As Single = lcomp.Font.SizeInPoints

				firstSb.Append(CreateScaleableFontCommand(dpi, lcomp.Rotation, fontSizeInPoints))
				firstSb.AppendLine(ZplCommands.CreateFieldCommand(text))
			ElseIf TypeOf lcomp Is IImageComponent Then
				Dim iComp As IImageComponent = CType(lcomp, IImageComponent)

				' Do not handle rotation yet 4-15-2014

				Dim bytesPerLine As Integer = 0
				' DirectCast throws InvalidCastException if the component's Image is not a Bitmap,
				' such as a Metafile. bytesPerLine, width and height are filled in ByRef by the
				' conversion.
				Dim width As Integer = 0, height As Integer = 0


				' Create the image data string
				Dim imageData As String = StringEx.ByteArrayToString(ConvertImageToBytes(DirectCast(iComp.Image, Bitmap), iComp.Size, dpi, bytesPerLine, width, height))

				' Rows are padded to whole bytes, so a 100 × 50 dot image gives 13 bytes per line
				' and 650 bytes in total.
				Dim totalArraySizeInBytes As Integer = height * bytesPerLine

				' Output Graphic Field
				firstSb.Append("^GF")
				' Graphic Field Identifier
				firstSb.Append("A")
				' Graphic Field Format - rFD Reader issue, should only allow low priority
				firstSb.Append(",")
				firstSb.Append(totalArraySizeInBytes)
				firstSb.Append(",")
				' The total appears twice because ^GF takes the binary byte count and then the
				' graphic field count, and for the A format the two are equal.
				firstSb.Append(totalArraySizeInBytes) ' FIXED 4-15-2014 Completely changed from OtherOrientation idea
				firstSb.Append(",")
				firstSb.Append(bytesPerLine)
				firstSb.Append(",")
				firstSb.Append(imageData)
				firstSb.AppendLine("^FS")
			End If
		Next

		' Build Command Command
		firstSb.AppendLine("^XZ")

		' Return Label
		Return firstSb.ToString()
	End Function

#Region "Custom Graphics"
	''' <summary>
	''' A Nothing array writes nothing, and Nothing entries inside it are skipped by
	''' ConvertCustomGraphic.
	''' </summary>
	Private Sub ConvertCustomGraphics(ByVal sb As StringBuilder, ByVal graphics As DrawInfo(), ByVal dpi As Integer)
		If graphics Is Nothing Then
			Return
		End If

		For Each g As DrawInfo In graphics
			ConvertCustomGraphic(sb, g, dpi)
		Next
	End Sub

	Private Sub ConvertCustomGraphic(ByVal sb As StringBuilder, ByVal graphic As DrawInfo, ByVal dpi As Integer)
		If graphic Is Nothing Then
			Return
		End If

		Dim startPointInDots As Point = ConverterHelper.LocationToDots(graphic.StartPoint, dpi)
		Dim endPointInDots As Point = ConverterHelper.LocationToDots(graphic.EndPoint, dpi)

		' The x of leftTopForDot and the y of topForDot together give the top-left corner of the
		' bounding box; on a tie the end point is taken.
		Dim leftTopForDot As Point
		If startPointInDots.X < endPointInDots.X Then
			leftTopForDot = startPointInDots
		Else
			leftTopForDot = endPointInDots
		End If

		Dim topForDot As Point
		If startPointInDots.Y < endPointInDots.Y Then
			topForDot = startPointInDots
		Else
			topForDot = endPointInDots
		End If

		Select Case graphic.Type
			Case EntryType.EXDraw_LINE
				Dim direction As String = "R"
				' A line within 2 dots of vertical or horizontal is snapped and drawn as a ^GB box
				' with zero width or height. For example, (100,10) to (101,200) becomes w 0, h
				' 190. Point is a structure, so the snap does not move the corner already copied.
				If Math.Abs(startPointInDots.X - endPointInDots.X) <= 2 Then
					startPointInDots.X = endPointInDots.X
					GoTo DrawRectangle
				ElseIf Math.Abs(startPointInDots.Y - endPointInDots.Y) <= 2 Then
					startPointInDots.Y = endPointInDots.Y
					GoTo DrawRectangle
				End If

				' Y grows downward, so a line running right and down, such as (0,0) to (100,50),
				' leans like a backslash and gets L, while right and up gets R. The reversed
				' directions mirror this.
				If startPointInDots.X < endPointInDots.X Then
					If startPointInDots.Y < endPointInDots.Y Then
						direction = "L"
					Else
						' RB
						direction = "R"
					End If
				Else
					If startPointInDots.Y < endPointInDots.Y Then
						direction = "R"
					Else
						direction = "L"
					End If
				End If

				Dim w As Integer = Math.Abs(startPointInDots.X - endPointInDots.X)
				Dim h As Integer = Math.Abs(startPointInDots.Y - endPointInDots.Y)

				sb.Append("^FO")
				sb.Append(leftTopForDot.X)
				sb.Append(",")
				sb.Append(topForDot.Y)
				sb.Append("^GD")
				sb.Append(w)
				sb.Append(",")
				sb.Append(h)
				sb.Append(",")
				' The Single stroke width is turned into an Integer by Convert.ToInt32, which
				' rounds halves to even, before it is converted to dots.
				sb.Append(ConverterHelper.SizeToDots(Convert.ToInt32(graphic.Width), dpi))
				' width in dots. 1 pixel is 8 dot. 1 pixel is minimum
				sb.Append(",")
				' Line colour B (black), then the direction: ^GD takes w,h,t,c,o.
				sb.Append("B")
				sb.Append(",")
				sb.Append(direction)
				sb.AppendLine("^FS")
				Exit Select


			' This case is also entered by GoTo from the line case, using the snapped start point.
			Case EntryType.EXDraw_RECTANGLE
DrawRectangle:
				Dim w As Integer = Math.Abs(startPointInDots.X - endPointInDots.X)
				Dim h As Integer = Math.Abs(startPointInDots.Y - endPointInDots.Y)

				sb.Append("^FO")
				sb.Append(leftTopForDot.X)
				sb.Append(",")
				sb.Append(topForDot.Y)
				sb.Append("^GB")
				sb.Append(w)
				sb.Append(",")
				sb.Append(h)
				sb.Append(",")
				sb.Append(ConverterHelper.SizeToDots(Convert.ToInt32(graphic.Width), dpi))
				' width in dots. 1 pixel is 8 dot. 1 pixel is minimum
				sb.Append(",")
				sb.Append("B")
				sb.Append(",")
				' indicates border
				sb.Append("0")
				sb.AppendLine("^FS")
				Exit Select

			Case EntryType.EXDraw_ELLIPSE
				'legacy
				sb.Append("^FO")
				sb.Append(leftTopForDot.X)
				sb.Append(",")
				sb.Append(topForDot.Y)
				' ^GE takes the bounding box width and height, the stroke thickness and the colour
				' B.
				sb.Append("^GE")
				sb.Append(Math.Abs(startPointInDots.X - endPointInDots.X))
				sb.Append(",")
				sb.Append(Math.Abs(startPointInDots.Y - endPointInDots.Y))
				sb.Append(",")
				sb.Append(ConverterHelper.SizeToDots(Convert.ToInt32(graphic.Width), dpi))
				' width in dots. 1 pixel is 8 dot. 1 pixel is minimum
				sb.Append(",")
				sb.Append("B") ' border
				sb.AppendLine("^FS")
				Exit Select
		End Select
	End Sub
#End Region

#Region "Font Related"

	Private Function CreateScaleableFontCommand(ByVal dpi As Integer, ByVal rotation As Integer, ByVal fontSizeInPoints As Single) As String
		Dim sizeInDots As Integer = 0
		Return CreateScaleableFontCommand(dpi, rotation, fontSizeInPoints, sizeInDots)
	End Function

	''' <summary>
	''' Converts points to dots as points × dpi / 72, with Math.Round sending halves to even. For
	''' example, 10 pt at 300 dpi is 41.67, so 42. That height goes out through sizeInDots and is
	''' also the ^A0 font height. Rotation maps as in Create, with N as the default.
	''' </summary>
	Private Function CreateScaleableFontCommand(ByVal dpi As Integer, ByVal rotation As Integer, ByVal fontSizeInPoints As Single, ByRef sizeInDots As Integer) As String
		Dim height As Int32 = Convert.ToInt32(Math.Round(fontSizeInPoints * dpi / 72.0F))

		sizeInDots = height

		Dim orientation = "N"

		Select Case rotation
			Case 0
				orientation = "N"
				Exit Select
			Case 90
				orientation = "R"
				Exit Select
			Case 180
				orientation = "I"
				Exit Select
			Case 270
				orientation = "B"
				Exit Select
		End Select

		' This default font, see the settings related to Zebra printer
		Return "^A0" & orientation & "," & height.ToString()
	End Function

#End Region

#Region "Conversion to GF-A Byte Array"
	''' <summary>
	''' Scales bmp to the dot size and reduces it to 1 bit per pixel if needed. It then packs each
	''' row into bytesPerLine bytes, which is the width divided by 8 and rounded up, and flips every
	''' bit.
	''' </summary>
	Friend Function ConvertImageToBytes(ByVal bmp As Bitmap, ByVal sizeInHundredthsOfInch As Size, ByVal dpi As Integer, ByRef bytesPerLine As Integer, ByRef width As Integer, ByRef height As Integer) As Byte()
		If bmp Is Nothing Then
			Throw New ArgumentNullException("bmp")
		End If

		Dim sizeInDots As Size = ConverterHelper.SizeToDots(sizeInHundredthsOfInch, dpi)

		Dim hqImage As Bitmap = ConverterHelper.ScaleImage(bmp, sizeInDots, Color.Black)

		Dim data As BitmapData = Nothing
		Dim bmp1Bpp As Bitmap = hqImage

		Try
			If hqImage.PixelFormat <> PixelFormat.Format1bppIndexed Then
				bmp1Bpp = PcxConverter.ConvertTo1bppBitmap(hqImage)
				' The scaled image is disposed once its 1 bpp copy exists. When it was already 1
				' bpp, bmp1Bpp is the same object, and the Finally block unlocks its bits before
				' disposing it.
				hqImage.Dispose()
			End If

			' Rounds the row length up to whole bytes: 100 pixels gives 12 with a remainder of 4,
			' so 13.
			Dim offsetEOL As Integer = bmp1Bpp.Width \ 8

			If bmp1Bpp.Width Mod 8 <> 0 Then
				offsetEOL = bmp1Bpp.Width \ 8 + 1
			End If
			Dim lockedRect As New Rectangle(0, 0, bmp1Bpp.Width, bmp1Bpp.Height)
			data = bmp1Bpp.LockBits(lockedRect, ImageLockMode.[ReadOnly], PixelFormat.Format1bppIndexed)

			Dim tempArray As Byte() = New Byte(data.Height * offsetEOL - 1) {}
			Dim tempHexArray As Byte() = New Byte(offsetEOL - 1) {}

			Dim index As Integer = 0
			Dim scan0 = data.Scan0

			For y As Integer = 0 To data.Height - 1
				' Only the first offsetEOL bytes of each scan line are copied. Stepping by Stride
				' skips the GDI+ row padding, such as 3 bytes when 13 bytes sit in a 16-byte
				' stride.
				Marshal.Copy(scan0, tempHexArray, 0, tempHexArray.Length)
				' Every bit is flipped, so a pixel with palette index 0 is sent as a 1 bit and
				' index 1 as a 0 bit.
				InvertByteArrayInPlace(tempHexArray)
				Array.Copy(tempHexArray, 0, tempArray, index, tempHexArray.Length)
				scan0 = New IntPtr(scan0.ToInt64() + data.Stride)
				index += tempHexArray.Length
			Next

			bytesPerLine = offsetEOL
			height = data.Height
			width = data.Width

			Return tempArray
		Catch ex As Exception
			Throw
		Finally
			If data IsNot Nothing Then
				bmp1Bpp.UnlockBits(data)
			End If
			If hqImage IsNot Nothing Then
				hqImage.Dispose()
			End If
		End Try
	End Function

	''' <summary>
	''' Returns a flipped copy and leaves byteArray unchanged, unlike InvertByteArrayInPlace, which
	''' ConvertImageToBytes uses on its reused row buffer.
	''' </summary>
	Private Function InvertByteArray(ByVal byteArray As Byte()) As Byte()
		Dim allOnes As Byte = &HFF
		Dim invB As Byte()
		invB = New Byte(byteArray.Length - 1) {}
		For i As Integer = 0 To byteArray.Length - 1
			invB(i) = byteArray(i) Xor allOnes
		Next

		Return invB
	End Function

	Private Sub InvertByteArrayInPlace(ByVal byteArray As Byte())
		Dim allOnes As Byte = &HFF
		For i As Integer = 0 To byteArray.Length - 1
			byteArray(i) = byteArray(i) Xor allOnes
		Next
	End Sub

	Private Function ConvertTo1bppBitmap(ByVal bmp As Bitmap) As Bitmap
		' Works on a copy made by New Bitmap, which is 32 bpp ARGB, so pixLength comes to 4. The
		' Finally block disposes only this copy, never the caller's bitmap.
		bmp = New Bitmap(bmp)
		' Lock origianl
		Try
			Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.[ReadOnly], bmp.PixelFormat)

			Dim newBmp As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format1bppIndexed)
			Dim newData As BitmapData = newBmp.LockBits(New Rectangle(0, 0, newBmp.Width, newBmp.Height), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed)

			Dim pixLength As Integer = data.Stride \ data.Width

			' Do copy anything encode by Black color into newImage
			For y As Integer = 0 To bmp.Height - 2
				For x As Integer = 0 To bmp.Width - 2
					Dim index As Integer = y * data.Stride + x * pixLength
					'
					' 0x2E:ab:cd:ef (argb)
					'    byte   0   1   2
					' Little-Endian!! abcdef -> efcdab
					Dim valR As Byte = Marshal.ReadByte(data.Scan0, index + 2)
					Dim valG As Byte = Marshal.ReadByte(data.Scan0, index + 1)
					' GDI+ stores 32 bpp pixels in memory as blue, green, red, alpha, so the bytes
					' at index, +1 and +2 are B, G and R; alpha is ignored.
					Dim valB As Byte = Marshal.ReadByte(data.Scan0, index)

					' A pixel at or below half brightness, such as (64,64,64) at about 0.25, gets
					' its bit set; brighter pixels stay clear.
					Dim c As Color = Color.FromArgb(valR, valG, valB)
					' Set negative image
					If c.GetBrightness() <= 0.5F Then
						' Set to White
						PcxConverter.SetIndexedPixel(x, y, newData, True)
					End If
				Next
			Next

			newBmp.UnlockBits(newData)
			bmp.UnlockBits(data)

			' Make sure memory is being deallocated before we exit
			Return newBmp
		Catch ex As Exception
			Throw
		Finally
			If bmp IsNot Nothing Then
				bmp.Dispose()
			End If
		End Try
	End Function
#End Region

End Module

''' <summary> Describes a line, rectangle or ellipse. </summary>
Public Class DrawInfo
	''' <summary>
	''' The end coordinates are absolute positions, not a size: ConvertCustomGraphic measures width
	''' and height as their distance from the start.
	''' </summary>
	Private m_StartX As Integer
	Private m_StartY As Integer
	Private m_EndX As Integer
	Private m_EndY As Integer
	Private m_Width As Single
	Private m_colorName As String

	Private _Type As EntryType

	Private _InitialZIndex As Integer


	''' <summary>
	''' width arrives as an Integer and is stored as a Single. InitialZIndex is not set here and
	''' stays 0.
	''' </summary>
	Public Sub New(ByVal type As EntryType, ByVal s_x As Integer, ByVal s_y As Integer, ByVal e_x As Integer, ByVal e_y As Integer, ByVal width As Integer, ByVal colorName As String)
		Me.Type = type
		m_StartX = s_x
		m_StartY = s_y
		m_EndX = e_x
		m_EndY = e_y
		m_Width = Convert.ToSingle(width)
		m_colorName = colorName
	End Sub

#Region "Convert From IBL"

	''' <summary>
	''' The entry's LocX and LocY become the start point, its Width and Height fields the end point,
	''' FontSize the stroke width and bcCustomText the colour name.
	''' </summary>
	Public Shared Function FromBinaryEntry(ByVal ibl As IBLEntry) As DrawInfo
		Return New DrawInfo(ibl.Type, ibl.LocX, ibl.LocY, ibl.Width, ibl.Height, System.Convert.ToInt32(ibl.FontSize), ibl.bcCustomText)
	End Function

#End Region

#Region "Properties"

	Public Property Type() As EntryType
		Get
			Return _Type
		End Get
		Set(value As EntryType)
			_Type = value
		End Set
	End Property

	''' <summary>
	''' Builds a new Point from the fields on each read, so changing a returned Point does not alter
	''' the DrawInfo; assign the property to change it.
	''' </summary>
	Public Property StartPoint() As Point
		Get
			Return New Point(m_StartX, m_StartY)
		End Get
		Set(value As Point)
			m_StartX = value.X
			m_StartY = value.Y
		End Set
	End Property

	Public Property EndPoint() As Point
		Get
			Return New Point(m_EndX, m_EndY)
		End Get
		Set(value As Point)
			m_EndX = value.X
			m_EndY = value.Y
		End Set
	End Property

	Public Property StartX() As Integer
		Get
			Return m_StartX
		End Get
		Set(value As Integer)
			m_StartX = value
		End Set
	End Property

	Public Property StartY() As Integer
		Get
			Return m_StartY
		End Get
		Set(value As Integer)
			m_StartY = value
		End Set
	End Property

	Public Property EndX() As Integer
		Get
			Return m_EndX
		End Get
		Set(value As Integer)
			m_EndX = value
		End Set
	End Property

	Public Property EndY() As Integer
		Get
			Return m_EndY
		End Get
		Set(value As Integer)
			m_EndY = value
		End Set
	End Property

	Public Property Width() As Single
		Get
			Return m_Width
		End Get
		Set(value As Single)
			m_Width = value
		End Set
	End Property

	Public Property ColorName() As String
		Get
			Return m_colorName
		End Get
		Set(value As String)
			m_colorName = value
		End Set
	End Property

	Public Property InitialZIndex() As Integer
		Get
			Return _InitialZIndex
		End Get
		Set(value As Integer)
			_InitialZIndex = value
		End Set
	End Property
#End Region

End Class
