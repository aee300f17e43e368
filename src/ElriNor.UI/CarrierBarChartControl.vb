Imports ElriNor.DataModels

''' <summary>
''' The carriers pane: one bar per external carrier with the number of manifest items it brings,
''' redrawn whenever the manifest changes.
''' </summary>
Public Class CarrierBarChartControl
    Inherits UserControl

    Public Sub New()
        ' Double buffering avoids flicker, since the whole chart is redrawn on every manifest
        ' change.
        DoubleBuffered = True
        BackColor = Color.White
        ' Subscribes to the shared manifest. Dispose removes the handler from
        ' AssetManifest.Current so the manifest no longer holds on to this control.
        AddHandler AssetManifest.Current.ListChanged, AddressOf AssetManifest_ListChanged
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then RemoveHandler AssetManifest.Current.ListChanged, AddressOf AssetManifest_ListChanged
        MyBase.Dispose(disposing)
    End Sub

    Private Sub AssetManifest_ListChanged(sender As Object, e As ListChangedEventArgs)
        ' This only schedules a repaint; the counting happens again in OnPaint.
        Invalidate()
    End Sub

    ''' <summary>Counts the manifest's items by carrier; items without one count under "(none)".</summary>
    Public Function GetCarrierCounts() As SortedDictionary(Of String, Integer)
        ' A SortedDictionary with the default string comparer draws the carriers in name order
        ' from top to bottom.
        Dim counts As New SortedDictionary(Of String, Integer)
        For i = 0 To AssetManifest.Current.Count - 1
            Dim carrier As String = AssetManifest.Current.Item(i).ExternalCarrier
            If String.IsNullOrEmpty(carrier) Then carrier = "(none)"
            ' For example, carriers "UPS", "", Nothing and "UPS" give {"(none)": 2, "UPS": 2}.
            counts(carrier) = If(counts.ContainsKey(carrier), counts(carrier), 0) + 1
        Next
        Return counts
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim counts = GetCarrierCounts()
        ' An empty manifest draws nothing, which also avoids calling Max on an empty collection.
        If counts.Count = 0 Then Return
        Dim max = counts.Values.Max()
        ' The row height is kept between 16 and 28 pixels. A height of 200 with 4 carriers gives
        ' 192 \ 4 = 48, which becomes 28; with 20 carriers it gives 9, which becomes 16, so rows
        ' can run past the bottom.
        Dim rowHeight = Math.Max(16, Math.Min(28, (ClientSize.Height - 8) \ counts.Count))
        Dim labelWidth = ClientSize.Width \ 3
        Dim top = 4
        For Each pair In counts
            ' Bars are scaled to the largest count. With a width of 300, labels take 100 and 160
            ' pixels are left, so a count of 4 against a maximum of 8 gives 80.
            Dim barWidth = CInt((ClientSize.Width - labelWidth - 40) * pair.Value / max)
            TextRenderer.DrawText(e.Graphics, pair.Key, Font, New Rectangle(4, top, labelWidth - 8, rowHeight), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            ' At least 1 pixel wide, so every carrier shows a visible bar.
            e.Graphics.FillRectangle(Brushes.SteelBlue, labelWidth, top + 2, Math.Max(1, barWidth), rowHeight - 4)
            TextRenderer.DrawText(e.Graphics, pair.Value.ToString(), Font, New Point(labelWidth + barWidth + 4, top + 2), ForeColor)
            top += rowHeight
        Next
    End Sub
End Class
