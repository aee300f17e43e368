' Converts legacy binary label files into PrinterLabel objects. ConvertOldLabelFormat loads an
' ElvetixLabelFile and turns each entry into a component through CreateComponent. That method
' picks the class through the private type-based overload, then copies geometry and type-specific
' settings. The components are then ordered by ZIndex. Template entries have their field key
' rewritten to the newer key syntax before use.
Imports Elvetix.Labels.Data.Components

Namespace Data

	Public Module LabelHelper

		''' <summary>
		''' Copies position, size, rotation and stacking order for every type, then fills
		''' type-specific properties; shapes later overwrite Width.
		''' </summary>
		Public Function CreateComponent(entry As IBLEntry) As PrinterLabelComponentBase
			Dim component = CreateComponent(entry.Type)
			component.X = entry.LocX
			component.Y = entry.LocY
			component.Height = entry.Height
			component.Width = entry.Width
			component.Rotation = entry.Rotate
			component.ZIndex = entry.TopMost

			' convert field to new syntax if in template format
			Dim textval As String = entry.Text
			' Only template entries are converted; GetLabelFieldFromKey maps the stored key and
			' ToStringKeyV2 renders the new form.
			If entry.Template Then
				textval = LabelField.GetLabelFieldFromKey(entry.Text).ToStringKeyV2()
			End If

			Select Case entry.Type
				Case EntryType.Barcode
					Dim barcodeComponent = DirectCast(component, BarcodeComponent)
					If entry.Template Then
						' Text and barcode fields are wrapped in double braces, while images keep
						' the bare field name.
						barcodeComponent.Text = "{{" & textval & "}}"
					Else 'no template
						barcodeComponent.Text = entry.Text
					End If
					' A numeric bcType is cast straight to BarcodeType; anything else, such as an
					' empty string, falls back to Code128.
					If StringEx.IsNumeric(entry.bcType) Then
						barcodeComponent.BarcodeType = CType(Convert.ToInt32(entry.bcType), BarcodeType)
					Else
						barcodeComponent.BarcodeType = BarcodeType.Code128
					End If
					barcodeComponent.ShowBarcodeText = entry.bcShowText
					barcodeComponent.BarHeight = Convert.ToInt32(entry.bcHeight)
					barcodeComponent.BarWidth = Convert.ToInt32(entry.bcWidth)
					barcodeComponent.CustomText = entry.bcCustomText
					barcodeComponent.BarcodeIncludeChecksumDigit = entry.bcCheckSum

				Case EntryType.Text
					Dim textComponent = DirectCast(component, TextComponent)
					If entry.Template Then
						textComponent.Text = "{{" & textval & "}}"
					Else
						textComponent.Text = entry.Text
					End If
					textComponent.FontName = entry.FontName
					textComponent.FontSize = Convert.ToInt32(entry.FontSize)
					' The stored byte is cast to FontStyle flags, so 3 becomes Bold Or Italic.
					textComponent.FontStyle = CType(Convert.ToInt32(entry.FontStyle), Drawing.FontStyle)

				Case EntryType.Image
					Dim imageComponent = DirectCast(component, ImageComponent)
					If entry.Template Then
						imageComponent.Field = textval
					Else 'no template
						' Without bytes, Image stays Nothing.
						If (entry.LoadedImageData IsNot Nothing) AndAlso (entry.LoadedImageData.Length > 0) Then
							imageComponent.Image = entry.LoadedImageData
						End If
					End If

				Case EntryType.LineShape, EntryType.SquareShape, EntryType.CircleShape
					Dim shapeComponent = DirectCast(component, ShapeComponentBase)
					shapeComponent.EndX = entry.Width
					shapeComponent.EndY = entry.Height
					' Width is taken from FontSize, replacing the size copied above;
					' Convert.ToInt32 rounds half to even, so 2.5 gives 2 and 3.5 gives 4.
					shapeComponent.Width = Convert.ToInt32(entry.FontSize)
			End Select

			Return component
		End Function

		Private Function CreateComponent(type As EntryType) As PrinterLabelComponentBase
			Select Case type
				Case EntryType.Barcode
					Return New BarcodeComponent
				Case EntryType.Image
					Return New ImageComponent
				Case EntryType.Text
					Return New TextComponent
				Case EntryType.CircleShape
					Return New CircleShape
				Case EntryType.LineShape
					Return New LineShape
				Case EntryType.SquareShape
					Return New SquareShape
				Case Else
					' Any other entry type aborts the whole conversion.
					Throw New NotSupportedException("Invalid printer label type: " & type.ToString())
			End Select
		End Function

		''' <summary>
		''' warnings is always replaced with a fresh list; load and conversion errors propagate to
		''' the caller.
		''' </summary>
		Public Function ConvertOldLabelFormat(labelFile As Byte(), ByRef warnings As List(Of String)) As PrinterLabel
			warnings = New List(Of String)
			Dim iLabelFile As New ElvetixLabelFile
			iLabelFile.Load(labelFile)
			Dim printerLabel = New PrinterLabel
			printerLabel.Width = iLabelFile.SizeX
			printerLabel.Height = iLabelFile.SizeY
			For Each old In iLabelFile.Entries
				' A template entry whose key is "0" is skipped and reported rather than converted.
				If old.Template AndAlso String.Equals(old.Text, "0") Then
					warnings.Add("Template field has invalid field reference of 0")
					Continue For
				End If
				printerLabel.Components.Add(CreateComponent(old))
			Next
			printerLabel.SortByZIndex()
			Return printerLabel
		End Function

	End Module

End Namespace
