Imports System.Drawing

Namespace Data.Components

	''' <summary>
	''' Shared text and font settings for text and barcode components.
	''' </summary>
	Public Class TextComponentBase
		Inherits PrinterLabelComponentBase

		Public Property Text As String

		Public Property FontName As String

		Public Property FontSize As Integer

		Public Property FontStyle As FontStyle

	End Class

End Namespace
