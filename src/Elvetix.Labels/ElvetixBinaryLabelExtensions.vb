' Fills an IBLEntry record from either a label component or a DrawInfo shape and writes it to the
' given BinaryWriter at once, so the caller decides the order of records in the stream. Fields
' that an element does not use get fixed placeholders such as "None", an empty string or 0. The
' component overload first sets the shared name, geometry and font fields. It then overrides the
' text, image length and barcode fields depending on whether the component is an image, a text or
' a barcode.
Imports Elvetix.Labels.ElvetixFile
Imports Elvetix.Core.Vars

Public Module ElvetixBinaryLabelExtensions

    ''' <summary>
    ''' imgLength is the byte count of the PNG data that the caller appends after all records, and
    ''' only ImageInfo components store it.
    ''' </summary>
    Public Sub SaveEntry(ibl As IBLEntry, c As ILabelComponent, bw As IO.BinaryWriter, Optional imgLength As Integer = 0)
        If Not TypeOf c Is ILabelComponent Then Throw New ArgumentException("Must be of type ILabelComponent.", "c")

        With ibl
            .Type = c.Type
            .Name = c.Key
            .Template = c.IsTemplate
            ' MapTo must be a ElvetixField(Of LabelTemplateKey), otherwise CType throws
            ' InvalidCastException.
            If c.MapTo IsNot Nothing Then
                .Text = CType(c.MapTo, ElvetixField(Of LabelTemplateKey)).ToStringKey
            End If
            .Rotate = c.Rotation
            ' Geometry is narrowed to Short, so a value outside -32768 to 32767 makes CType throw
            ' OverflowException under default overflow checking.
            .LocX = CType(c.Location.X, Short)
            .LocY = CType(c.Location.Y, Short)
            .Width = CType(c.Size.Width, Short)
            .Height = CType(c.Size.Height, Short)
            .FontName = c.Font.Name
            .FontStyle = CType(c.Font.Style, Byte)
            .FontSize = c.Font.Size
            .TopMost = CType(c.InitialZIndex, Short)

            '-------------------------------------------
            .bcCheckSum = False
            ' These are placeholders for entries that are not barcodes, and the barcode branch
            ' overwrites them.
            .bcType = "None"
            .bcBarcodeValue = "None"
            .bcCustomText = "None"
            .bcWidth = 0
            .bcHeight = 0
            .Reserved = 0
            .ImageLength = 0
            '-------------------------------------------

            If TypeOf c Is ImageInfo Then
                .ImageLength = imgLength
                ' A template image keeps its MapTo key in Text, and only a plain image stores its
                ' description there.
                If Not c.IsTemplate Then .Text = c.Description
            ElseIf TypeOf c Is ITextComponent Then
                Dim cc As ITextComponent = CType(c, ITextComponent)
                .TextAlign = CType(cc.TextAlignment, Short)
                If Not cc.IsTemplate Then .Text = cc.Text
            ElseIf TypeOf c Is IBarcodeComponent Then
                Dim cc As IBarcodeComponent = CType(c, IBarcodeComponent)

                ' A barcode stores Text whether or not it is a template: the mapped field key if
                ' it has one, otherwise the raw data, which is also kept in bcBarcodeValue.
                If c.MapTo Is Nothing Then
                    .Text = cc.BarcodeData
                Else
                    .Text = CType(c.MapTo, ElvetixField(Of LabelTemplateKey)).ToStringKey
                End If

                .bcBorder = cc.BarcodeShowBorder
                .bcShowText = cc.BarcodeShowText
                .bcCheckSum = cc.BarcodeIncludeChecksumDigit
                ' The barcode type is stored as the enum's numeric value written as text, so an
                ' enum value of 3 is saved as "3".
                .bcType = CType(cc.BarcodeType, Integer).ToString
                .bcBarcodeValue = cc.BarcodeData
                .bcCustomText = cc.BarcodeCustomText
                .bcWidth = CType(cc.BarWidth, Short)
                .bcHeight = CType(cc.BarHeight, Short)
                .Reserved = cc.ScaleFactor
            End If
        End With

        ibl.Write(bw)
    End Sub

    ''' <summary>
    ''' A drawn shape reuses component fields. Width and Height hold the end coordinates rather than
    ''' a size, FontSize holds the stroke width, bcCustomText holds the color name, and FontStyle =
    ''' Nothing stores the type's default of 0.
    ''' </summary>
    Public Sub SaveEntry(ibl As IBLEntry, di As DrawInfo, bw As IO.BinaryWriter)
        ibl.Template = False
        ibl.Type = di.Type
        ibl.Name = String.Empty
        ibl.Text = String.Empty
        ibl.TextAlign = 0
        ibl.LocX = CType(di.StartX, Short)
        ibl.LocY = CType(di.StartY, Short)
        ibl.Width = CType(di.EndX, Short)
        ibl.Height = CType(di.EndY, Short)
        ibl.Rotate = 0
        ibl.FontName = "None"
        ibl.FontStyle = Nothing
        ibl.FontSize = CType(di.Width, Single)

        ibl.bcBorder = False
        ibl.bcShowText = False
        ibl.bcCheckSum = False
        ibl.bcType = String.Empty
        ibl.bcBarcodeValue = "None"
        ibl.bcCustomText = di.ColorName
        ibl.bcWidth = 0
        ibl.bcHeight = 0

        ibl.TopMost = 0
        ibl.Reserved = 0
        ibl.ImageLength = 0

        ibl.Write(bw)
    End Sub

End Module
