''' <summary>
''' A text label element that is itself a Windows Forms control and paints its own text when
''' rotated. FromBinaryEntry turns a saved text record back into a control, showing a template's
''' mapped field name instead of stored text. SetProperties and Clone copy its settings onto another
''' text component. At rotation 0 painting is left to the base control. At any other angle, OnPaint
''' places the text for the alignment and angle and draws it through a rotated Graphics transform.
''' </summary>
Public Class LabelInfo
    Implements ITextComponent

#Region "ILabelComponent Implementation"
    Private _Description As String
    Private _IsTemplate As Boolean
    Private _MapTo As LabelField
    Private _Rotation As Short
    Private _InitialZIndex As Integer
#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ForeColor = Color.Black
    End Sub

    Public Shared Shadows Function FromBinaryEntry(ibl As IBLEntry) As LabelInfo
        Dim li As New LabelInfo
        With li
            .IsTemplate = ibl.Template
            .Name = ibl.Name
            ' A template shows the mapped field's ToString as its text, and the record's Text
            ' serves only as the key that finds that field.
            If .IsTemplate Then
                .MapTo = LabelField.GetLabelFieldFromKey(ibl.Text)
                .Text = li.MapTo.ToString
            Else
                .Text = ibl.Text
            End If
            .Rotation = ibl.Rotate
            ' TextAlign was saved as the Short value of a ContentAlignment, whose members run from
            ' 1 to 1024, so this cast restores the same member.
            .TextAlign = CType(ibl.TextAlign, ContentAlignment)
            .Location = New Point(ibl.LocX, ibl.LocY)
            .Size = New Size(ibl.Width, ibl.Height)
            ' FontStyle was saved as a Byte of the style flags and is cast back to FontStyle here.
            .Font = New Font(ibl.FontName, ibl.FontSize, CType(ibl.FontStyle, FontStyle))
            .InitialZIndex = ibl.TopMost
        End With
        Return li
    End Function

    Public Function Copy() As LabelInfo
        Return CType(Me.Clone, LabelInfo)
    End Function

#Region "ITextComponent Implementation"
    Public Shadows Property Description As String Implements ILabelComponent.Description
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Public Shadows Property Font As Font Implements ILabelComponent.Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            MyBase.Font = value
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
    ''' Key is kept in the control's Name, which SaveEntry writes as the record name and
    ''' FromBinaryEntry restores.
    ''' </summary>
    Public Shadows Property Key As String Implements ILabelComponent.Key
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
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
            Return _Rotation
        End Get
        Set(value As Short)
            ' Changing the angle does not repaint on its own, so the new angle takes effect at the
            ' next paint.
            _Rotation = value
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

    Public ReadOnly Property Type As EntryType Implements ILabelComponent.Type
        Get
            Return EntryType.TextField
        End Get
    End Property

    Public Overloads Property Text As String Implements ITextComponent.Text
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' TextAlignment reads and writes the control's TextAlign, which is the value that OnPaint
    ''' switches on.
    ''' </summary>
    Public Overloads Property TextAlignment As ContentAlignment Implements ITextComponent.TextAlignment
        Get
            Return MyBase.TextAlign
        End Get
        Set(value As ContentAlignment)
            MyBase.TextAlign = value
        End Set
    End Property
#End Region
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim li As New LabelInfo
        SetProperties(li)
        Return li
    End Function

    Public Sub SetProperties(dst As Object) Implements ILabelComponent.SetProperties
        If dst Is Nothing Then Throw New ArgumentNullException("dst")
        If Not TypeOf dst Is ITextComponent Then Throw New ArgumentException("Must be an ITextComponent type.")
        ' Object-valued properties are assigned directly, so the source and the copy share the
        ' same Font instance.
        Dim I = DirectCast(dst, ITextComponent)
        I.Font = Me.Font
        I.Key = Me.Key
        I.Text = Me.Text
        I.TextAlignment = Me.TextAlignment
        I.IsTemplate = Me.IsTemplate
        I.MapTo = Me.MapTo
        I.Location = Me.Location
        I.Size = Me.Size
        I.Rotation = Me.Rotation
    End Sub

    Public Property InitialZIndex As Integer Implements ILabelComponent.InitialZIndex
        Get
            Return _InitialZIndex
        End Get
        Set(value As Integer)
            _InitialZIndex = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Unrotated labels use the base control's own painting, including its handling of
        ' alignment.
        If Rotation = 0 Then
            MyBase.OnPaint(e)
            Exit Sub
        End If

        ' sz is the extent of the unrotated text. At 90 and 270 degrees the text takes sz.Height
        ' horizontally and sz.Width vertically, so each alignment swaps them when placing the text
        ' box in the client area.
        Dim sz As SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)
        Dim lx As Double = 0.0
        Dim ly As Double = 0.0
        ' lx and ly first give the top-left corner of the text's on-screen bounding box. In the
        ' nested Select blocks, an angle other than 0, 90, 180 or 270 matches no case and leaves
        ' that offset at 0.
        Select Case TextAlign
            Case ContentAlignment.TopLeft
                lx = 0
                ly = 0
            Case ContentAlignment.TopCenter
                lx = (Me.ClientRectangle.Width - sz.Width) / 2
                If Rotation = 90 OrElse Rotation = 270 Then lx = (Me.ClientRectangle.Width - sz.Height) / 2
                ly = 0
            Case ContentAlignment.TopRight
                ly = 0
                Select Case Rotation
                    Case 0, 180
                        lx = (Me.ClientRectangle.Width - sz.Width)
                    Case 90, 270
                        lx = (Me.ClientRectangle.Width - sz.Height)
                End Select
            Case ContentAlignment.MiddleLeft
                lx = 0
                Select Case Rotation
                    Case 0, 180
                        ly = (Me.ClientRectangle.Height - sz.Height) / 2
                    Case 90, 270
                        ly = (Me.ClientRectangle.Height - sz.Width) / 2
                End Select
            Case ContentAlignment.MiddleCenter
                Select Case Rotation
                    Case 0, 180
                        lx = (Me.ClientRectangle.Width - sz.Width) / 2
                        ly = (Me.ClientRectangle.Height - sz.Height) / 2
                    Case 90, 270
                        lx = (Me.ClientRectangle.Width - sz.Height) / 2
                        ly = (Me.ClientRectangle.Height - sz.Width) / 2
                End Select
            Case ContentAlignment.MiddleRight
                Select Case Rotation
                    Case 0, 180
                        lx = (Me.ClientRectangle.Width - sz.Width)
                        ly = (Me.ClientRectangle.Height - sz.Height) / 2
                    Case 90, 270
                        lx = (Me.ClientRectangle.Width - sz.Height)
                        ly = (Me.ClientRectangle.Height - sz.Width) / 2
                End Select
            Case ContentAlignment.BottomLeft
                lx = 0
                Select Case Rotation
                    Case 0, 180
                        ly = Me.ClientRectangle.Height - sz.Height
                    Case 90, 270
                        ly = Me.ClientRectangle.Height - sz.Width
                End Select
            Case ContentAlignment.BottomCenter
                Select Case Rotation
                    Case 0, 180
                        lx = (Me.ClientRectangle.Width - sz.Width) / 2
                        ly = Me.ClientRectangle.Height - sz.Height
                    Case 90, 270
                        lx = (Me.ClientRectangle.Width - sz.Height) / 2
                        ly = Me.ClientRectangle.Height - sz.Width
                End Select
            Case ContentAlignment.BottomRight
                Select Case Rotation
                    Case 0, 180
                        lx = (Me.ClientRectangle.Width - sz.Width)
                        ly = (Me.ClientRectangle.Height - sz.Height)
                    Case 90, 270
                        lx = (Me.ClientRectangle.Width - sz.Height)
                        ly = (Me.ClientRectangle.Height - sz.Width)
                End Select
        End Select
        ' Rotating about the origin swings the text out of its box, so the origin moves to the
        ' corner where the text's start lands. For example, with a 200 by 100 client, 80 by 20
        ' text and MiddleCenter at 90 degrees, lx = (200 - 20) / 2 = 90 and ly = (100 - 80) / 2 =
        ' 10. lx then becomes 110, so the text runs downward from (110, 10) and fills x 90 to 110
        ' and y 10 to 90.
        Select Case Rotation
            Case 90 : lx += sz.Height
            Case 180 : lx += sz.Width : ly += sz.Height
            Case 270 : ly += sz.Width
        End Select
        e.Graphics.TranslateTransform(lx, ly)
        e.Graphics.RotateTransform(Rotation)
        Using Brush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Text, Font, Brush, 0, 0)
        End Using
        ' Resetting the transform keeps the rotation and offset from affecting anything painted
        ' afterwards with the same Graphics.
        e.Graphics.ResetTransform()
    End Sub

End Class
