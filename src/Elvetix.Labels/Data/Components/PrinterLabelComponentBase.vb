Namespace Data.Components

	''' <summary>
	''' Position, size, rotation and stacking order shared by every printer label component.
	''' </summary>
	Public MustInherit Class PrinterLabelComponentBase

		Public Property X As Integer

		Public Property Y As Integer

		Public Property Width As Integer

		Public Property Height As Integer

		Public Property Rotation As Integer

		Public Property ZIndex As Integer

	End Class

End Namespace
