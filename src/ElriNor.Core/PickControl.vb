' Lets the user pick a control by clicking it, then drag its body to move it or drag one of eight
' square handles around it to resize it. WireControl hooks a control's Click to SelectControl, and
' selection moves the mouse and paint handlers from the previously active control to the new one.
' It also adds the handles to the new control's parent and draws a dotted frame while selected.
' Body drags and handle drags share the dragging flag and activeControl. MoveHandles must run
' after every bounds change to keep the handles centred on the edges.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel

Public Class PickControl
    ''' <summary>
    ''' Serves both as the handle edge length in pixels and as the number of handles, so changing it
    ''' changes both.
    ''' </summary>
    Const BOX_SIZE = 8
    ''' <summary>
    ''' Smallest width and height in pixels that a handle resize allows; moving the body does not
    ''' check it.
    ''' </summary>
    Const MIN_SIZE = 20
    Dim BOX_COLOR As Color = Color.White
    Dim m_container As ContainerControl
    Dim activeControl As Control
    ''' <summary>
    ''' Index i is handle i, clockwise from the top-left corner: 0 top-left, 1 top-middle, 2
    ''' top-right, 3 right-middle, 4 bottom-right, 5 bottom-middle, 6 bottom-left, 7 left-middle.
    ''' TabIndex is set to the same number and selects the resize case in lbl_MouseMove.
    ''' </summary>
    Dim lbl(BOX_SIZE - 1) As Infragistics.Win.Misc.UltraLabel
    Dim startl As Integer
    Dim startt As Integer
    Dim startw As Integer
    Dim starth As Integer
    ''' <summary>
    ''' The mouse position inside the control at the start of a body drag, in the control's client
    ''' coordinates.
    ''' </summary>
    Dim startx As Integer
    Dim starty As Integer
    ''' <summary>
    ''' Set by both the handle and the body mouse-down, so only one kind of drag is tracked at a
    ''' time.
    ''' </summary>
    Dim dragging As Boolean
    ''' <summary>
    ''' Cursors follow the handle order: diagonal arrows for corners, vertical arrows for the top
    ''' and bottom middles, and horizontal arrows for the side middles.
    ''' </summary>
    Dim arrArrow() As Cursor = {Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, _
    Cursors.SizeWE, Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, _
        Cursors.SizeWE}
    Dim oldCursor As Cursor
    Dim controlSelected As Boolean
    Dim p As System.Reflection.Assembly

    ' Tracks which controls have been wired for this control.
    ' This value is not used logically, it is just for book keeping for
    '   when the control is disposed.
    Private _hshControls As New Dictionary(Of Control, Object)

    ''' <summary>
    ''' Creates the eight handles once; they have no parent until a control is selected and are then
    ''' reused for every selection.
    ''' </summary>
    Sub New()
        Dim i As Integer

        For i = 0 To BOX_SIZE - 1
            lbl(i) = New Infragistics.Win.Misc.UltraLabel
            lbl(i).TabIndex = i
            lbl(i).UseFlatMode = Infragistics.Win.DefaultableBoolean.True
            lbl(i).UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            lbl(i).UseAppStyling = False
            lbl(i).Appearance.BackColor = BOX_COLOR
            lbl(i).Appearance.BorderColor = Color.Black
            lbl(i).BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
            lbl(i).BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None

            lbl(i).Text = ""
            lbl(i).Cursor = arrArrow(i)
            lbl(i).Visible = True
            ' All handles share one set of handlers, and lbl_MouseMove distinguishes them by
            ' TabIndex.
            AddHandler lbl(i).MouseDown, AddressOf lbl_MouseDown
            AddHandler lbl(i).MouseMove, AddressOf lbl_MouseMove
            AddHandler lbl(i).MouseUp, AddressOf lbl_MouseUp
        Next
    End Sub

    ''' <summary>
    ''' Repeated calls for the same control are ignored, so its Click handler is attached only once.
    ''' </summary>
    Public Sub WireControl(c As Control)
        If _hshControls.ContainsKey(c) Then Exit Sub

        AddHandler c.Click, AddressOf SelectControl
        _hshControls.Add(c, Nothing)
    End Sub
    ''' <summary>
    ''' When any control is active, not only when it is c, its handlers, handles and cursor are
    ''' reset and the selection is cleared.
    ''' </summary>
    Public Sub UnWireControl(c As Control)
        If c Is Nothing Then Exit Sub
        If _hshControls.ContainsKey(c) = False Then Exit Sub

        RemoveHandler c.Click, AddressOf SelectControl

        If activeControl IsNot Nothing Then

            activeControl.Cursor = oldCursor
            HideHandles()
            Dim i As Integer
            For i = 0 To BOX_SIZE - 1
                activeControl.Parent.Controls.Remove(lbl(i))
            Next
            RemoveHandler activeControl.MouseDown, AddressOf ctl_MouseDown
            RemoveHandler activeControl.MouseMove, AddressOf ctl_MouseMove
            RemoveHandler activeControl.MouseUp, AddressOf ctl_MouseUp
            RemoveHandler activeControl.Paint, AddressOf ctl_Paint
            activeControl = Nothing
        End If

        _hshControls.Remove(c)
    End Sub

    ''' <summary>
    ''' The keys are copied to an array first because UnWireControl removes entries from the
    ''' dictionary, and enumerating its key collection during removal would throw.
    ''' </summary>
    Public Sub UnWireAllControl()
        Dim myArray(_hshControls.Keys.Count - 1) As Control
        _hshControls.Keys.CopyTo(myArray, 0)
        For Each cont As Control In myArray
            UnWireControl(cont)
        Next
    End Sub

    ''' <summary>
    ''' Lets code select a control directly by passing it as the event sender.
    ''' </summary>
    Public Sub SelectControl(c As Control)
        SelectControl(c, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Detaches the previous control's handlers before attaching them to the new one, so only one
    ''' control responds to drags at a time. The old control is refreshed after its Paint handler is
    ''' removed, which clears its dotted frame.
    ''' </summary>
    Private Sub SelectControl(sender As Object, e As EventArgs)
        Dim i As Integer
        If activeControl IsNot Nothing Then
            activeControl.Cursor = oldCursor
            RemoveHandler activeControl.MouseDown, AddressOf ctl_MouseDown
            RemoveHandler activeControl.MouseMove, AddressOf ctl_MouseMove
            RemoveHandler activeControl.MouseUp, AddressOf ctl_MouseUp
            RemoveHandler activeControl.Paint, AddressOf ctl_Paint
            activeControl.Refresh()
            activeControl = Nothing
        End If

        ' The sender must be a Control with a Parent. The handles are added to that parent so they
        ' share the coordinate space of Left and Top, and WinForms removes them from any earlier
        ' parent on Add.
        activeControl = CType(sender, Control)
        AddHandler activeControl.MouseDown, AddressOf ctl_MouseDown
        AddHandler activeControl.MouseMove, AddressOf ctl_MouseMove
        AddHandler activeControl.MouseUp, AddressOf ctl_MouseUp
        AddHandler activeControl.Paint, AddressOf ctl_Paint

        For i = 0 To BOX_SIZE - 1
            activeControl.Parent.Controls.Add(lbl(i))
            lbl(i).BringToFront()
        Next

        ' The handles are positioned and shown first, and ShowHandles sets controlSelected, so the
        ' refresh that follows makes ctl_Paint draw the frame.
        MoveHandles()
        ShowHandles()
        activeControl.Refresh()
        ' The cursor is captured after any previous control has had its cursor restored, so
        ' reselecting the same control saves its original cursor rather than SizeAll.
        oldCursor = activeControl.Cursor
        activeControl.Cursor = Cursors.SizeAll

    End Sub

    ''' <summary>
    ''' Hides the handles and restores the cursor but leaves the mouse and paint handlers attached;
    ''' activeControl must not be Nothing.
    ''' </summary>
    Public Sub Remove()
        HideHandles()
        activeControl.Cursor = oldCursor
        controlSelected = False
    End Sub

    Public Sub ShowHandles()
        If activeControl IsNot Nothing Then
            Dim i As Integer
            For i = 0 To BOX_SIZE - 1
                lbl(i).Visible = True
                lbl(i).BringToFront()
            Next
        End If
        controlSelected = True
    End Sub

    Public Sub HideHandles()
        If activeControl IsNot Nothing Then
            Dim i As Integer
            For i = 0 To BOX_SIZE - 1
                lbl(i).Visible = False
            Next
            activeControl.Refresh() ' force repaint
        End If
        controlSelected = False
    End Sub

    ''' <summary>
    ''' Expands the bounds by BOX_SIZE and insets by half of it, which centres each handle on a
    ''' corner or edge midpoint. For Left 100, Top 50, Width 60 and Height 40, l=92, t=42, w=68,
    ''' h=48 and offset=4. The top-left handle then sits at (96,46), centred on (100,50), and the
    ''' right-middle one at (156,66), centred on (160,70).
    ''' </summary>
    Private Sub MoveHandles()
        Dim l As Integer = activeControl.Left - BOX_SIZE
        Dim t As Integer = activeControl.Top - BOX_SIZE
        Dim w As Integer = activeControl.Width + BOX_SIZE
        Dim h As Integer = activeControl.Height + BOX_SIZE
        Dim offset As Integer = BOX_SIZE \ 2

        Dim ptsX() As Integer = {l + offset, CInt(l + w / 2), l + w - offset, _
            l + w - offset, l + w - offset, CInt(l + w / 2), l + offset, l + offset}
        Dim ptsY() As Integer = {t + offset, t + offset, t + offset, _
            CInt(t + h / 2), t + h - offset, t + h - offset, t + h - offset, CInt(t + h / 2)}
        Dim i As Integer

        For i = 0 To BOX_SIZE - 1
            lbl(i).SetBounds(ptsX(i), ptsY(i), BOX_SIZE, BOX_SIZE)
        Next
    End Sub

    Public ReadOnly Property Selected() As Boolean
        Get
            Return controlSelected
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing while the handles are hidden, even if a control is still active.
    ''' </summary>
    Public ReadOnly Property GetSelectedControl() As Control
        Get
            If controlSelected Then
                Return activeControl
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        dragging = True
        startl = activeControl.Left
        startt = activeControl.Top
        startw = activeControl.Width
        starth = activeControl.Height
        ' Stored in screen coordinates so lbl_MouseMove can skip events in which the cursor has
        ' not really moved.
        oldPos = Control.MousePosition
    End Sub
    Dim oldPos As Point
    ''' <summary>
    ''' Converts the cursor to the parent's client coordinates and clamps it to the parent's size.
    ''' The chosen handle then moves one or two edges to the cursor while the opposite edges stay
    ''' fixed.
    ''' </summary>
    Private Sub lbl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If dragging = False Then Exit Sub
        Dim l As Integer = activeControl.Left
        Dim w As Integer = activeControl.Width
        Dim t As Integer = activeControl.Top
        Dim h As Integer = activeControl.Height
        Dim r As Integer = activeControl.Right
        Dim b As Integer = activeControl.Bottom
        Dim newPos As Point = Control.MousePosition
        If oldPos = newPos Then Exit Sub
        Dim mPos As Point = activeControl.Parent.PointToClient(newPos)

        If mPos.Y < 0 Then mPos.Y = 0
        If mPos.X < 0 Then mPos.X = 0
        If mPos.X > activeControl.Parent.Width Then mPos.X = activeControl.Parent.Width
        If mPos.Y > activeControl.Parent.Height Then mPos.Y = activeControl.Parent.Height
        ' moveUp marks handles on the top edge, and moveBoth marks handles on the right edge. They
        ' decide which edge stays put when the minimum size is enforced.
        Dim moveBoth As Boolean = False
        Dim moveUp As Boolean = False

        Select Case (CType(sender, Control)).TabIndex
            Case 0
                l = mPos.X
                t = mPos.Y
                w = r - l
                h = b - t
                moveUp = True
            Case 1
                t = mPos.Y
                h = b - t
                moveUp = True
            Case 2
                w = mPos.X - l
                t = mPos.Y
                h = b - t
                moveUp = True
                moveBoth = True
            Case 3
                w = mPos.X - l
                moveBoth = True
            Case 4
                w = mPos.X - l
                h = mPos.Y - t
                moveBoth = True
            Case 5
                h = mPos.Y - t
            Case 6
                l = mPos.X
                w = r - l
                h = mPos.Y - t
            Case 7
                l = mPos.X
                w = r - l
        End Select

        ' For example, with handle 0 on a control whose right is 160 and bottom is 90, a cursor at
        ' (150,80) gives w=10 and h=10. The clamp turns these into t=70, l=140 and 20×20, keeping
        ' the bottom-right corner fixed. With handle 4 on a control at (100,50), a cursor at
        ' (130,60) keeps t=50, giving 30×20.
        If h < MIN_SIZE Then
            h = MIN_SIZE
            If moveUp Then
                t = b - MIN_SIZE
            Else
                t = activeControl.Top
            End If
        End If

        If w < MIN_SIZE Then
            w = MIN_SIZE
            If moveBoth Then
                l = (activeControl.Left)
            Else
                l = (r - MIN_SIZE)
            End If
        End If

        activeControl.SetBounds(l, t, w, h)
        MoveHandles()
        ' oldPos is updated only after the bounds are applied, so the next move is compared with
        ' this step.
        oldPos = newPos
    End Sub

    ''' <summary>
    ''' Realigns and shows the handles once a resize ends.
    ''' </summary>
    Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        dragging = False
        MoveHandles()
        ShowHandles()
    End Sub

    Private Sub ctl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        dragging = True
        startx = e.X
        starty = e.Y
    End Sub

    ''' <summary>
    ''' The control is shifted by the cursor's offset from the mouse-down point. Because the control
    ''' moves under the cursor, e.X returns to startx and the start point stays valid. For example,
    ''' from a start of (10,5) a move to (14,5) adds 4 to Left. The size is not changed and the
    ''' position is not kept inside the parent.
    ''' </summary>
    Private Sub ctl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If dragging = False Then Exit Sub
        Dim l As Integer = activeControl.Left + e.X - startx
        Dim t As Integer = activeControl.Top + e.Y - starty
        Dim w As Integer = activeControl.Width
        Dim h As Integer = activeControl.Height
        activeControl.Left = l
        activeControl.Top = t
        MoveHandles()
    End Sub

    Private Sub ctl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        dragging = False
        MoveHandles()
        ShowHandles()
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel grey dotted frame over the selected control's client area; it is attached
    ''' only to the active control.
    ''' </summary>
    Private Sub ctl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If controlSelected = False Then Exit Sub
        Using pen As New Pen(Brushes.Gray, 2)
            pen.DashStyle = DashStyle.Dot
            e.Graphics.DrawRectangle(pen, activeControl.ClientRectangle)
        End Using
    End Sub
End Class

''' <summary>
''' Holds a control's location, size, parent and anchor as plain properties with no behaviour.
''' </summary>
Public Class ControlProperties
    Public Property Location As Point
    Public Property Size As Size
    Public Property Parent As Control
    Public Property Anchor As AnchorStyles
End Class
