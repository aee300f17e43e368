''' <summary>
''' A picture-box label element that keeps the image it is given unrotated and shows a separately
''' rendered copy turned by Rotation. Setting Image or changing Rotation disposes the copy currently
''' shown and renders a new one from the unrotated image. The shown copy therefore belongs to the
''' control, while the given image does not. FromBinaryEntry rebuilds an element from a saved
''' record, and Clone or SetProperties copy its settings onto another image component that shares
''' the same source image object.
''' </summary>
Public Class ImageInfo
    Inherits PictureBox
    Implements IImageComponent

    Private components As System.ComponentModel.IContainer

    Private origImage As Image
    Private myName As String
    Private myDesc As String
    Private _rotation As Short
    Private myLoaded As Boolean

#Region "ILabelComponent Implementation"
    Private _Description As String
    Private _IsTemplate As Boolean
    Private _MapTo As LabelField
    Private _InitialZIndex As Integer

#End Region

    Public Sub New()
        ' Stretching makes the rendered image fill the control's bounds, and ResizeRedraw repaints
        ' it whenever the size changes.
        Me.SizeMode = PictureBoxSizeMode.StretchImage
        'SET OTHER PROPERTIES
        Me.ResizeRedraw = True
    End Sub

    Shared Function FromBinaryEntry(ibl As IBLEntry) As ImageInfo
        Dim ii As New ImageInfo

        Dim i As IBLEntry = ibl
        With ii
            .IsTemplate = i.Template
            .Key = i.Name
            ' Text holds the description for a plain image and the field key for a template, so a
            ' template's Description ends up equal to its key.
            .Description = i.Text
            If i.Template Then
                .MapTo = LabelField.GetLabelFieldFromKey(i.Text)
            End If
            .Location = New Point(i.LocX, i.LocY)
            .Size = New Size(i.Width, i.Height)
            ' Rotation is set before Image. With no image yet, the rotation setter renders
            ' nothing, and the Image setter then renders once at the stored angle.
            .Rotation = i.Rotate
            .InitialZIndex = i.TopMost
            If i.LoadedImageData IsNot Nothing AndAlso i.LoadedImageData.Length > 0 Then
                ' The stream stays open for the lifetime of the bitmap, as GDI+ requires.
                Dim ms As New IO.MemoryStream(i.LoadedImageData)
                ms.Position = 0
                .Image = New Bitmap(ms)
            End If
        End With
        i = Nothing

        Return ii

    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the rendered copy shown by the base PictureBox is disposed here, and the unrotated
        ' image in origImage is not touched.
        If disposing Then
            'Delete The Images
            Dim renderedImage As Image = MyBase.Image
            If Not renderedImage Is Nothing Then
                MyBase.Image = Nothing
                renderedImage.Dispose()
                renderedImage = Nothing
            End If

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Function Copy() As ImageInfo
        Return CType(Me.Clone, ImageInfo)
    End Function

#Region "IImageComponent Implementation"
    Public Property Description As String Implements ILabelComponent.Description
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Public Property IsTemplate As Boolean Implements ILabelComponent.IsTemplate
        Get
            Return _IsTemplate
        End Get
        Set(value As Boolean)
            _IsTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Key is kept in the control's Name, which SaveEntry writes as the record name.
    ''' </summary>
    Public Property Key As String Implements ILabelComponent.Key
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property

    Public Property MapTo As LabelField Implements ILabelComponent.MapTo
        Get
            Return _MapTo
        End Get
        Set(value As LabelField)
            _MapTo = value
        End Set
    End Property

    Public Property Rotation As Short Implements ILabelComponent.Rotation
        Get
            Return _rotation
        End Get
        Set(value As Short)
            ' The image is re-rendered only when the angle actually changes, so assigning the same
            ' value does nothing.
            If Not value = Rotation Then
                _rotation = value
                DeleteRenderedImage()
                MyBase.Image = RotateImage(origImage)
                Me.Refresh()
            End If
        End Set
    End Property

    Private Function RotateImage(img As Image) As Image
        If img Is Nothing Then
            Return Nothing
        ElseIf Me.Rotation = 0 Then
            ' At angle 0 a clone is shown rather than origImage itself, so disposing the shown
            ' copy at this angle leaves the source intact.
            Return CType(origImage.Clone, Image)
        Else
            Return TalriTia.Windows.Drawing.ImageHelper.RotateImageNoClip(img, Me.Rotation)
        End If
    End Function

    ''' <summary>
    ''' The shown image is detached from the control before it is disposed, so the control is not
    ''' left holding a disposed image.
    ''' </summary>
    Private Sub DeleteRenderedImage()
        'Delete The Images
        Dim img As Image = MyBase.Image
        If Not img Is Nothing Then
            MyBase.Image = Nothing
            img.Dispose()
            img = Nothing
        End If
    End Sub


    Public ReadOnly Property Type As EntryType Implements ILabelComponent.Type
        Get
            Return EntryType.BitMap
        End Get
    End Property

    Public Property Font As Font Implements ILabelComponent.Font
        Get
            ' Images have no font of their own. The getter returns the control's default font and
            ' the setter discards the value, so saved image records carry that default font.
            Return DefaultFont
        End Get
        Set(value As Font)
            'Do Nothing
        End Set
    End Property

    Public Shadows Property Location As Point Implements ILabelComponent.Location
        Get
            Return MyBase.Location
        End Get
        Set(value As Point)
            MyBase.Location = value
        End Set
    End Property

    Public Shadows Property Size As Size Implements ILabelComponent.Size
        Get
            Return MyBase.Size
        End Get
        Set(value As Size)
            MyBase.Size = value
        End Set
    End Property

    Public Shadows Property Image As Image Implements IImageComponent.Image
        Get
            Return origImage
        End Get
        Set(value As Image)
            ' The given object itself is stored, not a copy, and the shown copy is rebuilt from it
            ' at the current rotation.
            origImage = value
            If value Is Nothing Then
                DeleteRenderedImage()
                Exit Property
            Else
                DeleteRenderedImage()
                MyBase.Image = RotateImage(origImage)
                Me.Refresh()
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The clone shares this instance's source image object but renders its own shown copy.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim ii As New ImageInfo
        SetProperties(ii)
        Return ii
    End Function

    Public Sub SetProperties(dst As Object) Implements ILabelComponent.SetProperties
        If dst Is Nothing Then Throw New ArgumentNullException("dst")
        If Not TypeOf dst Is IImageComponent Then Throw New ArgumentException("Must be an IImageComponent type.")
        Dim II = DirectCast(dst, IImageComponent)
        ' Image is set before Rotation, so an ImageInfo destination renders once for the image and
        ' again only if the angle differs from its own.
        II.Image = Me.Image
        II.Key = Me.Key
        II.Description = Me.Description
        II.Rotation = Me.Rotation
        II.IsTemplate = Me.IsTemplate
        II.MapTo = Me.MapTo
        II.Location = Me.Location
        II.Size = Me.Size
    End Sub

    Public Property InitialZIndex As Integer Implements ILabelComponent.InitialZIndex
        Get
            Return _InitialZIndex
        End Get
        Set(value As Integer)
            _InitialZIndex = value
        End Set
    End Property

End Class
