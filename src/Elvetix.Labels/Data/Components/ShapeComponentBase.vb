' Line, circle and square elements share an end point and a colour here; each subclass only marks
' which shape it is.
Imports System.Drawing
Imports Newtonsoft.Json

Namespace Data.Components

	Public MustInherit Class ShapeComponentBase
		Inherits PrinterLabelComponentBase

		''' <summary>
		''' LabelHelper sets EndX and EndY from the legacy entry's Width and Height.
		''' </summary>
		Public Property EndX As Integer

		Public Property EndY As Integer

		<JsonConverter(GetType(Elvetix.Core.Json.ColorConverter))>
		Public Property Color As Color

	End Class

	Public Class LineShape
		Inherits ShapeComponentBase

	End Class

	Public Class CircleShape
		Inherits ShapeComponentBase

	End Class

	Public Class SquareShape
		Inherits ShapeComponentBase

	End Class

End Namespace
