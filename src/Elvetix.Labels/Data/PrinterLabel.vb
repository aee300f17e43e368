' Holds a label's size and its component list, which SortByZIndex orders so that lower ZIndex
' values come first.
Imports Elvetix.Labels.Data.Components

Namespace Data

	Public Class PrinterLabel

		Public Property Height As Integer

		Public Property Width As Integer

		''' <summary>
		''' Starts as an empty list, so Components is usable without setup.
		''' </summary>
		Public Property Components As List(Of PrinterLabelComponentBase) = New List(Of PrinterLabelComponentBase)


		Public Sub SortByZIndex()
			' Ascending order of Zindex
			Components.Sort(New ZIndexComparer)
		End Sub

		''' <summary>
		''' Compares only ZIndex; since List.Sort is unstable, components with equal ZIndex may
		''' change their relative order.
		''' </summary>
		Public Class ZIndexComparer
			Inherits Comparer(Of PrinterLabelComponentBase)

			Private Const X_LESSTHAN_Y = -1
			Private Const X_GREATERTHAN_Y = 1
			Private Const X_EQUALS_Y = 0

			Public Overrides Function Compare(x As PrinterLabelComponentBase, y As PrinterLabelComponentBase) As Integer
				If x.ZIndex < y.ZIndex Then
					Return X_LESSTHAN_Y
				ElseIf x.ZIndex > y.ZIndex Then
					Return X_GREATERTHAN_Y
				End If
				Return X_EQUALS_Y
			End Function
		End Class

	End Class

End Namespace
