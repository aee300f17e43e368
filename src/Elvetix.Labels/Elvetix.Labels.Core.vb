' Reads and writes the legacy binary label format: a header with size, entry count and an optional
' preview image, then fixed-order entry records, then raw image bytes for image entries.
' ElvetixLabelFile.Load drives the read. It calls IBLHeader.LoadHeader, then IBLEntry.LoadEntry
' Count times, then consumes each image entry's ImageLength bytes in entry order. Write and Save
' emit the same field order as the loaders, with strings length-prefixed by BinaryWriter.
Imports System.IO

Public Class IBLEntry
	Public Template As Boolean

	Public Type As EntryType
	Public Name As String
	Public Text As String
	Public TextAlign As Short
	Public LocX As Short
	Public LocY As Short
	Public Width As Short
	Public Height As Short
	Public Rotate As Short
	Public FontName As String
	Public FontStyle As Byte
	Public FontSize As Single

	Public bcBorder As Boolean
	Public bcShowText As Boolean
	Public bcCheckSum As Boolean
	Public bcType As String = String.Empty
	Public bcBarcodeValue As String = String.Empty
	Public bcCustomText As String = String.Empty
	Public bcWidth As Short
	Public bcHeight As Short

	Public TopMost As Short
	Public Reserved As Byte
	Public ImageLength As Integer

	Private _LoadedImageData As Byte()
	Public Property LoadedImageData As Byte()
		Get
			Return Me._LoadedImageData
		End Get
		Set(value As Byte())
			Me._LoadedImageData = value
		End Set
	End Property

	''' <summary>
	''' Only Text is replaced when Nothing; Name, FontName and the bc strings must not be Nothing,
	''' as BinaryWriter.Write(String) throws on it. Image bytes are not written here, only their
	''' length.
	''' </summary>
	Public Sub Write(bw As System.IO.BinaryWriter)
		If Text Is Nothing Then
			Text = String.Empty
		End If
		bw.Write(Template)
		bw.Write(CShort(Type))
		bw.Write(Name)
		bw.Write(Text)
		bw.Write(TextAlign)
		bw.Write(LocX)
		bw.Write(LocY)
		bw.Write(Width)
		bw.Write(Height)
		bw.Write(Rotate)
		bw.Write(FontName)
		bw.Write(FontStyle)
		bw.Write(FontSize)
		bw.Write(bcBorder)
		bw.Write(bcShowText)
		bw.Write(bcCheckSum)
		bw.Write(bcType)
		bw.Write(bcBarcodeValue)
		bw.Write(bcCustomText)
		bw.Write(bcWidth)
		bw.Write(bcHeight)
		bw.Write(TopMost)
		bw.Write(Reserved)
		bw.Write(ImageLength)
	End Sub

	''' <summary>
	''' A read error is passed on to the caller. Fields read so far keep their values, and the
	''' rest stay at their previous or default values.
	''' </summary>
	Public Sub LoadEntry(br As BinaryReader)
		Try
			Template = br.ReadBoolean()
			' The Int16 is turned into text and parsed as a numeric EntryType value.
			Type = [Enum].Parse(GetType(EntryType), br.ReadInt16().ToString())
			Name = br.ReadString()
			Text = br.ReadString()
			TextAlign = br.ReadInt16()
			LocX = br.ReadInt16()
			LocY = br.ReadInt16()
			Width = br.ReadInt16()
			Height = br.ReadInt16()
			Rotate = br.ReadInt16()
			FontName = br.ReadString()
			FontStyle = br.ReadByte()
			FontSize = br.ReadSingle()
			bcBorder = br.ReadBoolean()
			bcShowText = br.ReadBoolean()
			bcCheckSum = br.ReadBoolean()
			bcType = br.ReadString()
			bcBarcodeValue = br.ReadString()
			bcCustomText = br.ReadString()
			bcWidth = br.ReadInt16()
			bcHeight = br.ReadInt16()
			TopMost = br.ReadInt16()
			Reserved = br.ReadByte()
			ImageLength = br.ReadInt32()
		Catch ex As Exception
			Throw
		End Try
	End Sub

End Class

Public Class IBLHeader

	Public Sub Save(bw As BinaryWriter)
		If bw Is Nothing Then Throw New ArgumentNullException(NameOf(bw))
		' Field order must match LoadHeader: five Int16 values, then offset and length, then the
		' image bytes.
		bw.Write(Reserved)
		bw.Write(Count)
		bw.Write(SizeX)
		bw.Write(SizeY)
		bw.Write(Reserved2)
		bw.Write(PImageOffset)
		bw.Write(PImageLength)

		If Me.PImageData IsNot Nothing Then bw.Write(Me.PImageData)
	End Sub

	Public Sub Save(stream As Stream)
		If stream Is Nothing Then Throw New ArgumentNullException(NameOf(stream))
		' Disposing the writer also closes the caller's stream.
		Using bw As New BinaryWriter(stream)
			Save(bw)
		End Using
	End Sub

	Public Reserved As Short
	Public Count As Short
	Public SizeX As Short
	Public SizeY As Short
	Public Reserved2 As Short
	Public ReadOnly Property PImageOffset As Integer
		Get
			' Header size in bytes: five Int16 fields (10) plus two Int32 fields (8) give 18,
			' where the preview bytes start.
			Return 18
		End Get
	End Property
	Public ReadOnly Property PImageLength As Integer
		Get
			Return If(PImageData Is Nothing, 0, PImageData.Length)
		End Get
	End Property

	Public PImageData As Byte()

	Public Sub LoadHeader(br As BinaryReader)
		Me.Reserved = br.ReadInt16()
		Me.Count = br.ReadInt16()
		Me.SizeX = br.ReadInt16()
		Me.SizeY = br.ReadInt16()
		Me.Reserved2 = br.ReadInt16()

		'p_imagedataoffset Long (4)
		'p_imagedatabytes Long (4)

		br.ReadInt32()
		' The stored offset was skipped just above; a zero or negative length leaves no preview.
		Dim imageBytes As Integer = br.ReadInt32
		If imageBytes > 0 Then
			Me.PImageData = br.ReadBytes(imageBytes)
		Else
			Me.PImageData = Nothing
		End If
	End Sub

End Class

Public Class ElvetixLabelFile
	Private _entries As IBLEntry()
	Private _header As IBLHeader
	Private _previewImage As System.Drawing.Image

	''' <summary>
	''' Load must run first; until then _header is Nothing.
	''' </summary>
	Public ReadOnly Property SizeX As Short
		Get
			Return Me._header.SizeX
		End Get
	End Property

	Public ReadOnly Property SizeY As Short
		Get
			Return Me._header.SizeY
		End Get
	End Property

	Public ReadOnly Property PreviewImage As System.Drawing.Image
		Get
			' Lazy load image
			If Me._previewImage Is Nothing AndAlso Me._header IsNot Nothing AndAlso Me._header.PImageData IsNot Nothing Then
				' The image reads from this stream for its whole lifetime, so it stays open.
				Dim stream = New IO.MemoryStream(Me._header.PImageData)
				_previewImage = System.Drawing.Image.FromStream(stream)
			End If
			Return Me._previewImage
		End Get
	End Property

	Public ReadOnly Property Entries As IBLEntry()
		Get
			Return Me._entries
		End Get
	End Property

	Public Sub Load(br As BinaryReader)
		Dim entries As New List(Of IBLEntry)
		Me._header = New IBLHeader
		' Cleared so that a previous file's preview is not returned after reloading.
		Me._previewImage = Nothing
		Me._header.LoadHeader(br)

		' Count comes from the header; zero gives an empty Entries array.
		For x As Integer = 0 To _header.Count - 1
			Dim entry = New IBLEntry()
			entry.LoadEntry(br)
			entries.Add(entry)
		Next

		' Image payloads follow the whole entry table, in entry order, so they are read only after
		' every record.
		For Each entry In entries
			Select Case entry.Type
				Case EntryType.Image
					If entry.ImageLength > 0 Then
						entry.LoadedImageData = br.ReadBytes(entry.ImageLength)
					End If
			End Select
		Next entry

		Me._entries = entries.ToArray
	End Sub

	Public Sub Load(str As Stream)
		' Disposing the reader closes str as well.
		Using br As New BinaryReader(str)
			Load(br)
		End Using
	End Sub

	Public Sub Load(data As Byte())
		Using stream As New MemoryStream(data)
			Load(stream)
		End Using
	End Sub

End Class
