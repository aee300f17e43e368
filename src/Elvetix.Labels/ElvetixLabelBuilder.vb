Imports System.IO
Imports System.Drawing

''' <summary>
''' A fixed snapshot of a ElvetixLabelBuilder. Disposing it disposes the preview image, the
''' drawn shapes and the components.
''' </summary>
Public Class ElvetixLabel
	Implements IDisposable

	''' <summary>
	''' Sorts by ascending InitialZIndex, so lower values come first and later components print
	''' over them.
	''' </summary>
	Private Class ZIndexComparer
		Inherits Comparer(Of ILabelComponent)

		Private Const X_LESSTHAN_Y As Integer = -1
		Private Const X_GREATERTHAN_Y As Integer = 1
		Private Const X_EQUALS_Y As Integer = 0

		Public Overrides Function Compare(ByVal x As ILabelComponent, ByVal y As ILabelComponent) As Integer
			If x.InitialZIndex < y.InitialZIndex Then
				Return X_LESSTHAN_Y
			End If

			If x.InitialZIndex > y.InitialZIndex Then
				Return X_GREATERTHAN_Y
			End If

			Return X_EQUALS_Y
		End Function
	End Class

	Private _size As Size
	Private _previewImage As Image
	Private _custGraphics As DrawInfo()
	Private _components As ILabelComponent()

	''' <summary>
	''' The lists are copied into new arrays, but the elements and the preview image are the
	''' builder's own objects. Disposing this label therefore disposes them for the builder and
	''' for every other label built from it.
	''' </summary>
	Public Sub New(builder As ElvetixLabelBuilder)
		Me._size = builder.Size
		Me._previewImage = builder.PreviewImage
		Me._custGraphics = builder.CustGraphics.ToArray()
		Me._components = builder.Components.ToArray()
	End Sub

	Public ReadOnly Property Size As Size
		Get
			Return Me._size
		End Get
	End Property

	Public ReadOnly Property PreviewImage As Image
		Get
			Return Me._previewImage
		End Get
	End Property

	Public ReadOnly Property CustGraphics As DrawInfo()
		Get
			Return Me._custGraphics
		End Get
	End Property

	Public ReadOnly Property Components As ILabelComponent()
		Get
			Return Me._components
		End Get
	End Property

	''' <summary>
	''' Sorts a copy and leaves Components in file order. Array.Sort is not stable, so
	''' components with equal InitialZIndex may come out in any order.
	''' </summary>
	Public Function GetComponentsInZIndexOrder() As ILabelComponent()
		Dim components As ILabelComponent() = New ILabelComponent(Me._components.Length - 1) {}

		Array.Copy(Me._components, components, Me._components.Length)
		Array.Sort(components, New ZIndexComparer())

		Return components
	End Function

	''' <summary>
	''' Returns each distinct MapTo of a template component in first-seen order, with duplicates
	''' judged by LabelField equality. It is empty when there are no components.
	''' </summary>
	Public Function GetTemplateFields() As List(Of LabelField)
		Dim fields As New List(Of LabelField)()

		If Me.Components IsNot Nothing Then
			For Each component As ILabelComponent In Me.Components
				If component.IsTemplate AndAlso Not fields.Contains(component.MapTo) Then
					fields.Add(component.MapTo)
				End If
			Next
		End If

		Return fields
	End Function

#Region "IDisposable Support"
	Private disposedValue As Boolean ' To detect redundant calls

	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				For Each c As ILabelComponent In Me._components
					c.Dispose()
				Next

				Me._components = Nothing
			End If

			If Me.PreviewImage IsNot Nothing Then
				Me.PreviewImage.Dispose()
			End If
			If Me.CustGraphics IsNot Nothing Then
				For Each g As DrawInfo In Me.CustGraphics
					g.Dispose()
				Next
			End If
		End If
		Me.disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

End Class

''' <summary> Base working class for building new labels and ultimate conversion to an <see cref="ElvetixLabel"/>. </summary>
''' <remarks> I have no idea if I am happy with the current setup. </remarks>
Public Class ElvetixLabelBuilder
	Private _Size As Size
	''' <summary> The physical Size of the label. </summary>
	Public Property Size() As Size
		Get
			Return _Size
		End Get
		Set(value As Size)
			_Size = value
		End Set
	End Property
	Private _PreviewImage As Image
	''' <summary> A <see cref="Image"/> containing a preview of the label. </summary>
	Public Property PreviewImage() As Image
		Get
			Return _PreviewImage
		End Get
		Set(value As Image)
			_PreviewImage = value
		End Set
	End Property
	Private _CustGraphics As List(Of DrawInfo)
	''' <summary> A list of lines, rectangles,circles, etc. </summary>
	''' <remarks> Usually images with a drawn border are just drawn as an image. </remarks>
	Public Property CustGraphics() As List(Of DrawInfo)
		Get
			Return _CustGraphics
		End Get
		Set(value As List(Of DrawInfo))
			_CustGraphics = value
		End Set
	End Property
	Private _Components As List(Of ILabelComponent)
	''' <summary> A list of <see cref="ILabelComponent"/> objects. </summary>
	Public Property Components() As List(Of ILabelComponent)
		Get
			Return _Components
		End Get
		Set(value As List(Of ILabelComponent))
			_Components = value
		End Set
	End Property

	''' <summary> Returns the current IBLBuilder as an <see cref="ElvetixLabel"/> </summary>
	Public ReadOnly Property Label As ElvetixLabel
		Get
			' Each read builds a new ElvetixLabel that shares its objects with this builder;
			' see the ElvetixLabel constructor.
			Return New ElvetixLabel(Me)
		End Get
	End Property

#Region "Constructors"
	Public Sub New(ByVal size As Size)
		Me.New()
		Me.Size = size
	End Sub

	Public Sub New(ByVal width As Int32, ByVal height As Int32)
		Me.New(New Size(width, height))
	End Sub

	''' <summary>
	''' Both lists start empty so that LoadLabel can add to them directly.
	''' </summary>
	Public Sub New()
		Me.Components = New List(Of ILabelComponent)()
		Me.CustGraphics = New List(Of DrawInfo)()
	End Sub
#End Region

#Region "Static Loader"
	Public Shared Function LoadLabel(ByVal data As Byte()) As ElvetixLabelBuilder
		Using str As New MemoryStream(data)
			Return LoadLabel(str)
		End Using
	End Function

	Public Shared Function LoadLabel(ByVal str As Stream) As ElvetixLabelBuilder
		' Disposing the BinaryReader closes str, so the caller's stream is closed when this
		' returns.
		Using br As New BinaryReader(str)
			Return LoadLabel(br)
		End Using
	End Function

	Public Shared Function LoadLabel(ByVal labelFile As String) As ElvetixLabelBuilder
		Using file As New FileStream(labelFile, FileMode.Open, FileAccess.Read)
			Return LoadLabel(file)
		End Using
	End Function

	''' <summary>
	''' Entries of any type not listed below are ignored.
	''' </summary>
	Public Shared Function LoadLabel(ByVal br As BinaryReader) As ElvetixLabelBuilder
		Dim l As New ElvetixLabelFile()
		l.Load(br)

		Dim lab As New ElvetixLabelBuilder()
		lab.Size = New Size(l.SizeX, l.SizeY)

		' Set up our preview image
		lab.PreviewImage = l.PreviewImage
		'Get a reference to the entries in the file
		Dim entry As IBLEntry
		For Each entry In l.Entries
			Select Case entry.Type
				Case EntryType.EXDraw_IMAGE
					lab.Components.Add(CType(ImageInfo.FromBinaryEntry(entry), ILabelComponent))
					Exit Select

				Case EntryType.EXDraw_BARCODE
					lab.Components.Add(CType(BarcodeInfo.FromBinaryEntry(entry), ILabelComponent))
					Exit Select

				Case EntryType.EXDraw_TEXT
					' Only add non template components formatted in the code
					If entry.Template AndAlso String.IsNullOrEmpty(entry.Text) Then
						' A skipped template text leaves no component, so its field is missing
						' from GetTemplateFields and from the printer output.
						Continue For
					Else
						lab.Components.Add(LabelInfo.FromBinaryEntry(entry))
					End If
					Exit Select

				' Shapes go to CustGraphics rather than Components, so they take no part in
				' z-index ordering.
				Case EntryType.EXDraw_LINE, EntryType.EXDraw_RECTANGLE, EntryType.EXDraw_ELLIPSE
					lab.CustGraphics.Add(DrawInfo.FromBinaryEntry(entry))
					Exit Select
			End Select
		Next

		Return lab
	End Function

#End Region

End Class
