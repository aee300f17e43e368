' Image element that either names a data field to bind or carries embedded bytes; ToString tells
' the two apart by whether Field is empty.
Namespace Data.Components

	Public Class ImageComponent
		Inherits PrinterLabelComponentBase

		Public Property Field As String
		Public Property Image As Byte()

		Public Overrides Function ToString() As String
			If String.IsNullOrEmpty(Me.Field) Then Return "Image: <static>"
			Return String.Concat("Image: {{", Me.Field, "}}")
		End Function

	End Class

End Namespace
