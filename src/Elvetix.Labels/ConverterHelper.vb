' Converts label measurements stored in hundredths of an inch into printer dots at a given
' resolution. It also stretches bitmaps onto a new canvas filled with a background color.
Imports TalriTia.Core

Public Module ConverterHelper

    ''' <summary>
    ''' Divides by 100 and multiplies by dpi, rounding to even on ties. For example, 150 at 203 dpi
    ''' is 304.5, which rounds to 304.
    ''' </summary>
    Public Function SizeToDots(value As Integer, dpi As Integer) As Integer
        Return Convert.ToInt32(value / 100 * dpi)
    End Function

    Public Function LocationToDots(x As Integer, y As Integer, dpi As Integer) As Point
        Return New Point(SizeToDots(x, dpi), SizeToDots(y, dpi))
    End Function

    Public Function LocationToDots(location As Point, dpi As Integer) As Point
        Return LocationToDots(location.X, location.Y, dpi)
    End Function

    Public Function SizeToDots(size As Size, dpi As Integer) As Size
        Return New Size(SizeToDots(size.Width, dpi), SizeToDots(size.Height, dpi))
    End Function

    ''' <summary>
    ''' Treats the bitmap's pixel width and height as hundredths of an inch.
    ''' </summary>
    Friend Function ScaleImageToDpi(img As Bitmap, dpi As Integer, backColor As Color) As Bitmap
        Dim sizeInDots As Size = SizeToDots(img.Size, dpi)
        Dim dst As Bitmap = New Bitmap(sizeInDots.Width, sizeInDots.Height)
        Dim grfx As Graphics = Graphics.FromImage(dst)
        grfx.Clear(backColor)
        grfx.DrawImage(img, 0, 0, dst.Width, dst.Height)
        grfx.Dispose()
        Return dst
    End Function

    ''' <summary>
    ''' Stretches the image to exactly newSize without keeping its aspect ratio. The background
    ''' color shows through any transparent pixels.
    ''' </summary>
    Friend Function ScaleImage(img As Bitmap, newSize As Size, backColor As Color) As Bitmap
        Dim dst As Bitmap = New Bitmap(newSize.Width, newSize.Height)
        Dim grfx As Graphics = Graphics.FromImage(dst)
        grfx.Clear(backColor)
        grfx.DrawImage(img, 0, 0, dst.Width, dst.Height)
        grfx.Dispose()
        Return dst
    End Function

End Module
