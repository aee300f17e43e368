Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.IO

Namespace FileUtilities
	''' <summary> Provides a collection of functions for loading IBL label data. </summary>
	Public Class FileUtilities
		''' <summary> Loads the IBL preview image. </summary>
		''' <param name="labelData">Array of bytes representing the label file.</param>
		''' <returns>The preview image as a .Net Framework Image.</returns>
		Public Shared Function LoadPreviewImage(ByVal labelData As Byte()) As Drawing.Image
			If labelData Is Nothing Then
				Throw New ArgumentNullException("labelData")
			End If

			' Image.FromStream decodes from imgStream, which stays open for the lifetime of the returned image.
			Using str As New MemoryStream(labelData)
				str.Seek(0, SeekOrigin.Begin)
				Using br As New BinaryReader(str)
					Dim header As New IBLHeader()
					header.LoadHeader(br)

					Dim imgStream As New MemoryStream(header.PImageData)
					Return Drawing.Image.FromStream(imgStream)
				End Using
			End Using
		End Function

		''' <summary>
		''' Loads an IBL Label file from disk.
		''' </summary>
		''' <param name="filename">The complete file path of the IBL file to be loaded.</param>
		''' <returns>An instance of the label class if the file is valid.</returns>
		Public Shared Function LoadFromFile(ByVal filename As String) As ElvetixLabel
			Try
				Using file As New FileStream(filename, FileMode.Open, FileAccess.Read)
					' LoadLabel wraps the stream in a BinaryReader whose disposal closes it, so
					' the outer Using then disposes a stream that is already closed.
					Dim builder As ElvetixLabelBuilder = ElvetixLabelBuilder.LoadLabel(file)

					' Label builds a new ElvetixLabel on each read, and the caller must dispose it
					' to release its images.
					Return builder.Label
				End Using
			Catch ex As Exception
				' Throw with no operand keeps the original stack trace.
				Throw
			End Try
		End Function
	End Class
End Namespace
