Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Custom draw filter used to intercept rendering of Card Captions within the Flag Grid.
''' Local list images are drawn here instead of in the record's Cell Display Value to allow
''' proper rendering across boundary changes and to avoid having to re-bind the value when
''' settings are changed.
''' </summary>
Public Class Card_Caption_Images_DrawFilter
	Implements IUIElementDrawFilter

	''' <summary>
	''' Returns False in every phase so the grid still draws the element itself; this filter only
	''' swaps the image and its size.
	''' </summary>
	Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement

		Dim r As UltraGridRow = Nothing, img As Image = Nothing

		Select Case drawPhase

			Case DrawPhase.BeforeDrawImage
				' Get some references to help us do what we need to do.
				Dim elem As ImageUIElement = CType(drawParams.Element, ImageUIElement)
				Dim grd As UltraGrid = CType(elem.Control, UltraGrid)
				' The caption's row gives the flag record, and possibly a recipient DataRow in its
				' Tag, which decide the icon.
				r = CType(elem.GetContext(GetType(UltraGridRow)), UltraGridRow)

				' Based on the type of the Row, determine what image to draw.
				Select Case CType(r.ListObject, Elvetix.Contracts.Data.Flags.FlagRecord).FlagType

					' Each SelectImage call takes the light icon first and the high-contrast icon
					' second.
					Case Elvetix.Contracts.Data.Flags.FlagType.Application

						' Application Record.
						img = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Asset_Light_24x16, Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Asset_Dark_HighContrast_24x16)

					Case Elvetix.Contracts.Data.Flags.FlagType.Circuit

						' DEFAULT TO PERSON ICON.
						img = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Person_Light_24x16, Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Person_Dark_HighContrast_24x16)

						' A Circuit row without a DataRow in its Tag keeps the person icon set
						' above.
						If r.Tag IsNot Nothing AndAlso TypeOf r.Tag Is System.Data.DataRow Then
							Dim rr As New Elvetix.Contracts.Data.Recipient.RecipientRecord(CType(r.Tag, System.Data.DataRow))
							Select Case rr.RecipientType
								Case Elvetix.Contracts.Data.Recipient.RecipientType.Location
									img = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Location_Light_24x16, Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Location_Dark_HighContrast_24x16)
								Case Elvetix.Contracts.Data.Recipient.RecipientType.Person

									' Default Person Icon.
									img = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Person_Light_24x16, Elvetix.Core.Win.UI.SharedResourceHelper.Flag_Person_Dark_HighContrast_24x16)
								' Any other recipient type keeps the person icon set above.
								Case Else
									' At the moment, no other Circuit / Contact Types.
							End Select
						End If

				End Select

				' Reset the Element's Rectangle in case the image has changed size.
				elem.Rect = New Rectangle(elem.Rect.Left, elem.Rect.Top, img.Width, img.Height)

				' Set the Image to draw.
				elem.Image = img

				' Let the UI Element draw the rest of the element itself.
				Return False

			Case Else

				' Leave the rest of the Elements to themselves.
				Return False

		End Select

	End Function

	Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter

		If TypeOf drawParams.Element Is ImageUIElement Then

			' If the image is in a Card Caption Element, then we'll deal with it in DrawElement.
			If drawParams.Element.GetAncestor(GetType(CardCaptionUIElement)) IsNot Nothing Then
				' Only images inside a card caption get this phase, so DrawElement can rely on the
				' element being an ImageUIElement under a caption.
				Return DrawPhase.BeforeDrawImage
			End If

		End If

		' Not an image in a Card Caption; don't try to deal with it in DrawElement.
		Return DrawPhase.None

	End Function

End Class
