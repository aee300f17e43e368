' Lets the user edit a designer element's position and size through four numeric editors, with an
' option to lock width and height to a stored aspect ratio. When the lock is on, editing width or
' height recomputes the other value, and then DesignerSizeChanged is raised. The ratio is captured
' from the current size whenever the lock is switched on, so the size should be set before
' MaintainAspectRatio.
Imports System.ComponentModel

Public Class DesignerLocationProperties2

    Public Event DesignerSizeChanged As System.EventHandler

    ''' <summary>
    ''' Width divided by height, captured when the lock is enabled; 0.0 means no syncing.
    ''' </summary>
    Private _aspectRatio As Double = 0.0
    ''' <summary>
    ''' Reentrancy guard, because writing the other editor fires this same handler again and would
    ''' otherwise recompute back and raise the event twice.
    ''' </summary>
    Private _bIsSizeChanging As Boolean = False

    Public Sub New()

        '' This call is required by the designer.
        InitializeComponent()
        neX.AccessibleName = "X Position"
        neY.AccessibleName = "Y Position"
        neWidth.AccessibleName = "Width"
        neHeight.AccessibleName = "Height"

    End Sub


    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerLocation() As System.Drawing.Point
        Get
            Return New Point(Convert.ToInt32(neX.Value), Convert.ToInt32(neY.Value))
        End Get
        Set(value As System.Drawing.Point)
            neX.Value = value.X
            neY.Value = value.Y
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignerSize() As System.Drawing.Size
        Get
            Return New Size(Convert.ToInt32(neWidth.Value), Convert.ToInt32(neHeight.Value))
        End Get
        Set(value As System.Drawing.Size)
            neWidth.Value = value.Width
            neHeight.Value = value.Height
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property MaintainAspectRatio() As Boolean
        Get
            Return ceMaintainAspectRatio.Checked
        End Get
        Set(value As Boolean)
            ceMaintainAspectRatio.Checked = value
            ' Recomputes the ratio even when Checked did not change and CheckedChanged does not
            ' fire.
            UpdateAspectRatio()
        End Set
    End Property


    Private Sub Size_ValueChanged(sender As Object, e As EventArgs) Handles neWidth.ValueChanged, neHeight.ValueChanged
        Try
            If _bIsSizeChanging Then Exit Sub

            _bIsSizeChanging = True
            If MaintainAspectRatio AndAlso _aspectRatio > 0.0 Then
                If ReferenceEquals(sender, neWidth) Then
                    ' For example, a width of 300 with a ratio of 1.5 gives a height of 200.
                    neHeight.Value = Convert.ToInt32(Math.Round(DesignerSize.Width / _aspectRatio))
                ElseIf ReferenceEquals(sender, neHeight) Then
                    neWidth.Value = Convert.ToInt32(Math.Round(DesignerSize.Height * _aspectRatio))
                End If
            End If

            RaiseEvent DesignerSizeChanged(Me, EventArgs.Empty)

        Catch ex As Exception
            Throw
        Finally
            _bIsSizeChanging = False
        End Try
    End Sub

    Private Sub ceMaintainAspectRatio_CheckedChanged(sender As Object, e As EventArgs) Handles ceMaintainAspectRatio.CheckedChanged
        UpdateAspectRatio()
    End Sub

    Private Sub UpdateAspectRatio()
        If MaintainAspectRatio Then
            Dim sizeCurrent As Size = DesignerSize
            ' For example, 300 by 200 gives 1.5; a zero height stores 0.0, which turns syncing
            ' off.
            _aspectRatio = If(sizeCurrent.Height <> 0, sizeCurrent.Width / sizeCurrent.Height, 0.0)
        Else
            _aspectRatio = 0.0
        End If
    End Sub

End Class
