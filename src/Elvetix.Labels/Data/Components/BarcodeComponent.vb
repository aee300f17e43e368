' Barcode element settings layered on the inherited text and font properties; LabelHelper fills
' them from a legacy entry.
Namespace Data.Components

	Public Class BarcodeComponent
		Inherits TextComponentBase

		Public Property CustomText As String

		Public Property ShowBarcodeText As Boolean

		Public Property BarcodeType As BarcodeType

		Public Property ShowBorder As Boolean

		Public Property BarcodeIncludeChecksumDigit As Boolean

		Public Property BarWidth As Integer

		Public Property BarHeight As Integer

		Public Overrides Function ToString() As String
			' Summarizes with Text, not CustomText.
			Return String.Concat("BarCode: ", Text)
		End Function

	End Class

End Namespace
