Imports System.Drawing.Printing
Imports System.IO
Imports TMGDevelopment.Printing
Imports TMGDevelopment.Windows.Forms

Namespace Global.Elvetix.Labels

    ''' <summary>
    ''' The designer without its tools (IntraSilentDesigner): LabelPrinter loads a label into it,
    ''' shows it out of sight so its components can draw, fills the template fields with an item's
    ''' values and prints the label through the printer driver, the way the designer's form print
    ''' does (a PrintForm over the work panel, shapes added in PostDraw).
    ''' </summary>
    Public Class ElvetixSilentDesigner
        Inherits Form

        Private ReadOnly components As New System.ComponentModel.Container()
        Private ReadOnly workPanel As New Panel()
        Private WithEvents LabelPrintForm As PrintForm
        Private _loadedLabel As ElvetixLabel

        Public Property NumCopies As Integer
        Public Property PrinterName As String

        Public Sub New()
            ShowInTaskbar = False
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            Location = New Point(-32000, -32000)

            workPanel.BackColor = Color.White
            workPanel.Location = Point.Empty
            Controls.Add(workPanel)

            LabelPrintForm = New PrintForm(components)
            LabelPrintForm.BodyContainer = workPanel
            LabelPrintForm.ShowErrorsOnPrintout = False
            LabelPrintForm.ShowUnsupportedControlsOnPrintout = False

            Dim adapter = DirectCast(LabelPrintForm.GetPrintMethod(GetType(PrintMethodPrint)), IPrintMethodAdapter)
            adapter.AddSupportedType(GetType(BarcodeInfo))
            adapter.AddSupportedType(GetType(ImageInfo))
            adapter.AddSupportedType(GetType(LabelInfo))
        End Sub

        Public ReadOnly Property LoadedLabel As ElvetixLabel
            Get
                Return _loadedLabel
            End Get
        End Property

        ''' <summary>
        ''' Puts the label's components on the work panel, front-most first, as the designer does.
        ''' </summary>
        Public Sub LoadLabel(label As ElvetixLabel)
            _loadedLabel = label
            workPanel.Controls.Clear()
            workPanel.Size = label.Size
            ClientSize = label.Size

            For Each component In label.GetComponentsInZIndexOrder()
                Dim ctrl = DirectCast(component, Control)
                ctrl.BackColor = Color.Transparent
                ctrl.ForeColor = Color.Black
                workPanel.Controls.Add(ctrl)
            Next
        End Sub

        ''' <summary>
        ''' Template components take their field's value: text and barcodes as text, images as the
        ''' item's picture bytes or, for an id, the photo or signature the loader fetches.
        ''' </summary>
        Public Sub PrintLabel(templateValues As Dictionary(Of LabelField, Object), dataLoader As ILabelDataLoader)
            For Each component In _loadedLabel.Components
                If Not component.IsTemplate OrElse component.MapTo Is Nothing Then Continue For

                Dim value As Object = Nothing
                If templateValues IsNot Nothing Then templateValues.TryGetValue(component.MapTo, value)

                If TypeOf component Is ITextComponent Then
                    DirectCast(component, ITextComponent).Text = Convert.ToString(value)
                ElseIf TypeOf component Is IBarcodeComponent Then
                    DirectCast(component, IBarcodeComponent).BarcodeData = Convert.ToString(value)
                ElseIf TypeOf component Is IImageComponent Then
                    DirectCast(component, IImageComponent).Image = GetTemplateImage(component.MapTo, value, dataLoader)
                End If
                DirectCast(component, Control).Refresh()
            Next

            Dim settings As New PrinterSettings()
            If Not String.IsNullOrEmpty(PrinterName) Then settings.PrinterName = PrinterName
            settings.Copies = CShort(Math.Max(1, NumCopies))

            LabelPrintForm.PrinterSettings = settings
            LabelPrintForm.DefaultPageSettings.PaperSize = New PaperSize("Custom", _loadedLabel.Size.Width, _loadedLabel.Size.Height)
            LabelPrintForm.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            LabelPrintForm.DocumentName = "Intra Label"
            LabelPrintForm.PrintController = New StandardPrintController()
            LabelPrintForm.SetBackColorWhilePrinting(workPanel, Color.Empty)
            LabelPrintForm.Print()
        End Sub

        Private Shared Function GetTemplateImage(field As LabelField, value As Object, dataLoader As ILabelDataLoader) As Image
            If TypeOf value Is Byte() Then
                Return Image.FromStream(New MemoryStream(DirectCast(value, Byte())))
            End If

            Dim id As String = Convert.ToString(value)
            If String.IsNullOrEmpty(id) OrElse dataLoader Is Nothing Then Return Nothing

            If field.Field = LabelTemplateKey.Image_Signature Then
                Return dataLoader.GetAssetSignature(id)
            End If
            Return dataLoader.GetAssetPhoto(id)
        End Function

        ''' <summary>
        ''' Draws the label's shapes over a printed control; the graphics are in the control's
        ''' coordinates. Rectangles and ellipses take End minus Start as their size.
        ''' </summary>
        Public Shared Sub DrawPrintLines(g As Graphics, ctl As Control, lines As IEnumerable(Of DrawInfo))
            If g Is Nothing OrElse lines Is Nothing Then Return

            For Each drawInfo As DrawInfo In lines
                Using pen As New Pen(Color.FromName(drawInfo.ColorName), drawInfo.Width)
                    Select Case drawInfo.Type
                        Case EntryType.Line
                            g.DrawLine(pen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX, drawInfo.EndY)
                        Case EntryType.Rectangle
                            g.DrawRectangle(pen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX - drawInfo.StartX, drawInfo.EndY - drawInfo.StartY)
                        Case EntryType.Ellipse
                            g.DrawEllipse(pen, drawInfo.StartX, drawInfo.StartY, drawInfo.EndX - drawInfo.StartX, drawInfo.EndY - drawInfo.StartY)
                    End Select
                End Using
            Next
        End Sub

        Private Sub LabelPrintForm_PostDraw(sender As Object, e As PostDrawEventArgs) Handles LabelPrintForm.PostDraw
            If e.Control Is workPanel AndAlso _loadedLabel IsNot Nothing Then
                DrawPrintLines(e.Graphics, e.Control, _loadedLabel.CustGraphics)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
