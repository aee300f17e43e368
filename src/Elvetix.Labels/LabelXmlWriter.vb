' Serializes an ElvetixLabel as XML through a single XmlWriter that each constructor sets up from
' its own argument. Write emits the label's width and height as attributes, then an element for
' each component, then hands the custom graphics and the preview image to their own steps. The
' order is fixed because attributes must be written before any child element is opened.
Imports System.IO
Imports System.Xml

''' <summary> Writes an <see cref="ElvetixLabel"/> to xml. </summary>
Public Class LabelXmlWriter
	Private _xw As XmlWriter

	Public Sub New(ByVal xw As XmlWriter)
		If xw Is Nothing Then
			Throw New ArgumentNullException("xw")
		End If

		Me._xw = xw
	End Sub

	Public Sub New(ByVal tw As TextWriter)
		If tw Is Nothing Then
			Throw New ArgumentNullException("tw")
		End If

		Me._xw = New XmlTextWriter(tw)
	End Sub

	Public Sub New(ByVal filename As String)
		If filename Is Nothing Then
			Throw New ArgumentNullException("filename")
		End If

		' The filename and stream forms write UTF-8. The TextWriter form keeps whatever encoding
		' that writer already has.
		Me._xw = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
	End Sub

	Public Sub New(ByVal strm As Stream)
		If strm Is Nothing Then
			Throw New ArgumentNullException("strm")
		End If

		Me._xw = New XmlTextWriter(strm, System.Text.Encoding.UTF8)
	End Sub

	Public Sub Write(ByVal lbl As ElvetixLabel)
		If lbl Is Nothing Then
			Throw New ArgumentNullException("lbl")
		End If

		' Attributes go onto the element the caller has already opened. A writer with nothing
		' written yet, as the filename, stream and text writer forms create, gets its own label
		' element, closed and flushed at the end.
		Dim ownElement As Boolean = _xw.WriteState = WriteState.Start
		If ownElement Then _xw.WriteStartElement("label")
		Me.WriteLabelProperties(lbl)

		Me.WriteComponents(lbl.Components)

		Me.WriteGraphics(lbl.CustGraphics)

		Me.WritePreviewImage(lbl.PreviewImage)
		If ownElement Then
			_xw.WriteEndElement()
			_xw.Flush()
		End If
	End Sub

	Private Sub WriteLabelProperties(ByVal label As ElvetixLabel)
		' These attributes must be written before WriteComponents opens a child element, because
		' XmlWriter rejects attributes once content has started.
		_xw.WriteAttributeString("width", label.Size.Width.ToString())
		_xw.WriteAttributeString("height", label.Size.Height.ToString())
	End Sub

#Region "Components"

	Private Sub WriteComponents(ByVal components As ILabelComponent())
		If components Is Nothing OrElse components.Length <= 0 Then
			Return
		End If

		For Each component As ILabelComponent In components
			Me.WriteComponent(component)
		Next
	End Sub

	Private Sub WriteComponent(ByVal component As ILabelComponent)
		' The checks run in this order, so a component that implements more than one of these
		' interfaces is written under the first match: barcode, then text, then image.
		If TypeOf component Is IBarcodeComponent Then
			_xw.WriteStartElement("barcode")
		ElseIf TypeOf component Is ITextComponent Then
			_xw.WriteStartElement("text")
		ElseIf TypeOf component Is IImageComponent Then
			_xw.WriteStartElement("image")
		Else
			' Any other component type stops the whole write partway through, and the elements
			' written before it stay in the writer.
			Throw New Exception("Invalid Label Component Type: " & component.GetType().Name)
		End If
		_xw.WriteEndElement()
	End Sub

#End Region

#Region "Graphics"

	Private Sub WriteGraphics(ByVal graphics As DrawInfo())
		If graphics Is Nothing OrElse graphics.Length <= 0 Then
			Return
		End If

		For Each graphic As DrawInfo In graphics
			Me.WriteGraphic(graphic)
		Next
	End Sub

	Private Sub WriteGraphic(ByVal graphic As DrawInfo)
	End Sub

#End Region

#Region "PreviewImage"

	Private Sub WritePreviewImage(ByVal img As Image)
	End Sub

#End Region
End Class
