' Paints the current asset manifest's item count as a single centred number, scaled to fill the
' control. The constructor subscribes to the shared manifest's ListChanged so each list change
' repaints the control. OnPaint picks the largest font that fits through CalculateFontSizeToFill.
' CleanupResources detaches the handler from the shared manifest.
Imports ElriNor.DataModels

Public Class ManifestCountControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler AssetManifest.Current.ListChanged, AddressOf AssetManifest_ListChanged
    End Sub

    Private Sub CleanupResources()
        RemoveHandler AssetManifest.Current.ListChanged, AddressOf AssetManifest_ListChanged
    End Sub

    Private Sub AssetManifest_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
        ' Repainting is skipped while hidden, since the control repaints when it becomes visible
        ' anyway.
        If Me.Visible Then
            Me.Refresh()
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' The font is cloned because CalculateFontSizeToFill disposes fonts it steps past,
        ' including the one passed in. Passing Font directly would dispose the control's own font.
        Dim ft = CType(Font.Clone(), Font)
        Dim s = AssetManifest.Current.Count.ToString()
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The returned font is a new instance, and this Using disposes it.
        Using bf = ManifestCountControl.CalculateFontSizeToFill(s, ft, e.Graphics, Me.ClientSize)
            Using drawingBrush = New SolidBrush(ForeColor), sf = New StringFormat() With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
            }
                e.Graphics.DrawString(s, bf, drawingBrush, ClientRectangle, sf)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Steps the size 1 point at a time: it grows while the text fits and shrinks while it
    ''' overflows, stopping at the first crossing. For example, from 9pt where sizes up to 20 fit
    ''' and 21 overflows, it returns 20; from 40pt down to a fit at 30, it returns 30. If shrinking
    ''' would reach 0 or below, it returns the current, still overflowing font.
    ''' </summary>
    Private Shared Function CalculateFontSizeToFill(text As String, ft As Font, gr As Graphics, targetSize As Size) As Font
        If ft Is Nothing Then
            Throw New ArgumentNullException("ft")
        End If
        If gr Is Nothing Then
            Throw New ArgumentNullException("ft")
        End If

        Dim fontSizeIncrement As Single = 1.0F
        Dim bFontLargerThanClientAtLeastOnce = False
        Dim bFontFitInClientAtLeastOnce = False
        Dim ftOld As Font
        While True
            Dim drawingSize = gr.MeasureString(text, ft)
            ftOld = ft
            If drawingSize.Height > targetSize.Height OrElse drawingSize.Width > targetSize.Width Then
                If ft.Size - fontSizeIncrement <= 0 Then Exit While
                bFontLargerThanClientAtLeastOnce = True
                ft = New Font(ft.FontFamily, ft.Size - fontSizeIncrement, ft.Style)
                ftOld.Dispose()
                ftOld = Nothing
                If bFontFitInClientAtLeastOnce Then Exit While
            Else
                bFontFitInClientAtLeastOnce = True
                If bFontLargerThanClientAtLeastOnce Then Exit While
                ft = New Font(ft.FontFamily, ft.Size + fontSizeIncrement, ft.Style)
                ftOld.Dispose()
            End If
        End While
        Return ft
    End Function
End Class
