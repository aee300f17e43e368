' Serializes a whole label into one binary stream. The stream holds a header with the entry count,
' label size and a JPEG preview, then one record per component, then one per custom graphic, then
' the PNG bytes of the component images back to back. Images are encoded before any record is
' written, so each image record can carry the length of its blob. A reader can then split the
' trailing data in record order.
Imports Elvetix.Labels.ElvetixFile

Public Module ElvetixLabelFileHelper

    ''' <summary>
    ''' Disposing the BinaryWriter also closes the stream passed in, so the caller cannot keep
    ''' writing to that stream afterwards.
    ''' </summary>
    Public Sub Save(label As ElvetixLabel, str As IO.Stream)
        Using bw As New IO.BinaryWriter(str)
            Save(label, bw)
        End Using
    End Sub

    Public Sub Save(label As ElvetixLabel, bw As IO.BinaryWriter)
        'ENCAPSULATION OF SAVE INTO BINARY FORMAT

        Dim iclLen As Short = CType(label.Components.Length, Short)
        Dim custGraphicLen As Integer = 0
        Dim custExists As Boolean = False
        If Not label.CustGraphics Is Nothing Then
            custGraphicLen = label.CustGraphics.Length
            custExists = True
        End If

        ' Count covers components plus custom graphics and is narrowed to Short, so a total above
        ' 32767 throws OverflowException.
        Dim hdr As New IBLHeader With {
            .Count = iclLen + CType(custGraphicLen, Short),
            .SizeX = CType(label.Size.Width, Short),
            .SizeY = CType(label.Size.Height, Short)
        }

        'Write The Preview Image
        Using msP As New IO.MemoryStream
            label.PreviewImage.Save(msP, System.Drawing.Imaging.ImageFormat.Jpeg)
            msP.Flush()
            hdr.PImageData = msP.ToArray
        End Using
        hdr.Save(bw)

        Dim nImgs As Integer = 0
        For Each x In label.Components
            If TypeOf x Is IImageComponent Then nImgs += 1
        Next
        Dim imgStore As New List(Of Byte())
        Dim imgSizes(0 To nImgs) As Integer

        Dim icount As Integer = 0
        For Each l In label.Components
            If TypeOf l Is IImageComponent Then
                Dim ic = CType(l, IImageComponent)
                Using ms As New IO.MemoryStream
                    If Not ic.Image Is Nothing Then
                        ic.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        ms.Flush()
                        Dim b As Byte() = ms.ToArray
                        imgStore.Add(b)
                        imgSizes(icount) = b.Length
                    End If
                End Using
                ' icount advances for every image component, even one with no image, so that slot
                ' in imgSizes stays 0 and no bytes are stored for it.
                icount += 1
            End If
        Next

        Dim ibl As New List(Of IBLEntry)(label.Components.Length + custGraphicLen)
        Dim im As Integer = 0
        Dim imLen As Integer = 0
        For i = 0 To (label.Components.Length - 1)
            Dim ic As New IBLEntry
            Dim lb = label.Components(i)
            If TypeOf lb Is ImageInfo Then
                If im = 0 Then
                    imLen = hdr.PImageOffset + If(hdr.PImageData Is Nothing, 0, hdr.PImageData.Length) + (457 * (label.Components.Length + custGraphicLen))
                Else
                    imLen += imgSizes(im - 1)
                End If

                SaveEntry(ic, lb, bw, imgSizes(im))
                im += 1
            Else
                SaveEntry(ic, lb, bw)
            End If
            ibl.Add(ic)
        Next

        If custExists Then
            For i = 0 To (label.CustGraphics.Length - 1)
                Dim ic As New IBLEntry
                SaveEntry(ic, label.CustGraphics(i), bw)
                ibl.Add(ic)
            Next
        End If

        ' Blobs are appended after all records, in the order the image components appear.
        For i = 0 To imgStore.Count - 1
            bw.Write(imgStore(i))
        Next
    End Sub

End Module
