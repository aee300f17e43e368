' Four numeric editors on this panel hold a position and a size, exposed as integer properties
' that read and write each editor's Value directly. The Point and Size properties combine pairs of
' these. Edits to width or height raise DesignerSizeChanged, while position edits raise no event
' of their own.
Imports System.ComponentModel
Imports Elvetix.Labels.Core
Public Class DesignerLocationProperties
    Public Sub New()
        InitializeComponent()
        ' Accessible names let assistive tools announce what each editor controls.
        neX.AccessibleName = "X Position"
        neY.AccessibleName = "Y Position"
        neWidth.AccessibleName = "Width"
        neHeight.AccessibleName = "Height"
    End Sub

    ''' <summary>
    ''' Hidden stops the forms designer from serializing this value, because the editor itself
    ''' already holds it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerLocX() As Integer
        Get
            ' Convert.ToInt32 rounds a fractional decimal to the nearest even integer, so 2.5
            ' gives 2.
            Return Convert.ToInt32(neX.Value)

        End Get
        Set(ByVal value As Integer)
            neX.Value = value

        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerLocY() As Integer
        Get
            Return Convert.ToInt32(neY.Value)

        End Get
        Set(ByVal value As Integer)
            neY.Value = value

        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerWidth() As Integer
        Get
            Return Convert.ToInt32(neWidth.Value)

        End Get
        Set(ByVal value As Integer)
            neWidth.Value = value

        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerHeight() As Integer
        Get
            Return Convert.ToInt32(neHeight.Value)

        End Get
        Set(ByVal value As Integer)
            neHeight.Value = value

        End Set
    End Property
    Public Property DesignerLocation() As Point
        Get
            Return New Point(DesignerLocX, DesignerLocY)
        End Get
        Set(value As Point)
            ' X and Y are written one after another, so observers may see a half-updated location.
            DesignerLocX = value.X
            DesignerLocY = value.Y
        End Set
    End Property
    Public Property DesignerSize() As Size
        Get
            Return New Size(DesignerWidth, DesignerHeight)
        End Get
        Set(value As Size)
            ' Each assignment goes through an editor, so one DesignerSize set can raise
            ' DesignerSizeChanged up to twice.
            DesignerWidth = value.Width
            DesignerHeight = value.Height
        End Set
    End Property

    Public Event DesignerSizeChanged As EventHandler
    ''' <summary>
    ''' A single handler serves both size editors.
    ''' </summary>
    Private Sub Size_ValueChanged(sender As Object, e As EventArgs) Handles neWidth.ValueChanged, neHeight.ValueChanged
        RaiseEvent DesignerSizeChanged(Me, EventArgs.Empty)
    End Sub
End Class
