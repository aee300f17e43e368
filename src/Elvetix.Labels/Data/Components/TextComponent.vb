' Plain text element; ToString prefixes its Text, which may hold a {{field}} reference.
Namespace Data.Components

	Public Class TextComponent
		Inherits TextComponentBase

		Public Overrides Function ToString() As String
			Return String.Concat("Text: ", Text)
		End Function

	End Class

End Namespace
