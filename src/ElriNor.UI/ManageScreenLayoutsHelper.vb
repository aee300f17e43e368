#Region " Imports "

Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports TalriTia.Infragistics.Win.UltraWinGrid
Imports ElriNor.Core

Imports Infragistics.Win.UltraWinGrid

Imports Elvetix.Contracts.Data.ScreenLayouts
Imports TalriTia.Core
Imports Elvetix.Core.Win.UI

#End Region ' Imports

Public Module ManageScreenLayoutsHelper

#Region " Shared Methods "

	Private _hshCachedLayoutImages As New Dictionary(Of Integer, Image)

	''' <summary>
	''' This extension matches the file filters used in the import and export dialogs.
	''' </summary>
	Public Const LAYOUT_FILEEXT As String = "ilx"


	''' <summary>
	''' Imports one or more layouts from the given files on disk.
	''' </summary>
	''' <param name="grid">The grid itself.</param>
	''' <param name="filepaths">The files to import.</param>
	Public Sub ImportLayouts(ByVal grid As UltraGrid, ByVal filepaths As String())
		Dim layoutList As New List(Of ElvetixLayoutManager.ElvetixLayout)()
		Dim reader As New ElvetixLayoutManager.ElvetixLayoutXmlReader()

           ' Every file is read and parsed before any row is added, so a file that fails to read
           ' stops the import with nothing added. A file that yields Nothing is skipped.
           For Each filepath As String In filepaths
               Dim layouts As ElvetixLayoutManager.ElvetixLayout() = reader.ReadLayouts(System.IO.File.ReadAllText(filepath))
               If layouts IsNot Nothing Then layoutList.AddRange(layouts)
           Next

           ' Clearing first means only the imported rows end up selected. If nothing is imported,
           ' no row is active.
           grid.Selected.Rows.Clear()
           grid.ActiveRow = Nothing

           Dim rowcurr As UltraGridRow = Nothing
		For Each l As ElvetixLayoutManager.ElvetixLayout In layoutList
			Dim dr As DataRow = Nothing
			dr = ManageScreenLayoutsHelper.AddLayout(l)

               ' GetBoundDataRow can return Nothing, for example when AddLayout returned Nothing
               ' because the layouts dataset was missing.
               rowcurr = grid.GetBoundDataRow(dr)
               If rowcurr IsNot Nothing Then rowcurr.Selected = True
           Next

           ' The last imported row becomes the active row.
           If rowcurr IsNot Nothing Then grid.ActiveRow = rowcurr
       End Sub

       ''' <summary>
       ''' Brings up a dialog to support importting one or more layouts from other locations on disk.
       ''' </summary>
       ''' <param name="grid">The grid itself.</param>
       Public Sub DoLayoutImport(ByVal grid As UltraGrid)
		' Figure out which files to import.
		Using dlgGetFiles As New OpenFileDialog()
			dlgGetFiles.Filter = "Elvetix Layout Files|*.ilx"
			dlgGetFiles.Multiselect = True
			' Cancelling the dialog leaves the grid unchanged.
			If dlgGetFiles.ShowDialog() <> DialogResult.OK Then Return
			ImportLayouts(grid, dlgGetFiles.FileNames)
		End Using
	End Sub


	''' <summary>
	''' Adds a new layout to the grid.
	''' </summary>
	''' <param name="layout">The layout object. Does not require the image to be set.</param>
	''' <returns>The row of the layout just added.</returns>
	Public Function AddLayout(ByVal layout As ElvetixLayoutManager.ElvetixLayout) As DataRow
		' Add the layout record.
		Dim drLayout As DataRow = Nothing
		drLayout = AddScreenLayoutInternal(layout)
		If drLayout IsNot Nothing Then
			Dim nLayoutId As Integer = Convert.ToInt32(drLayout("Layout_ID"))
		End If

		Return drLayout
	End Function


	''' <summary>
	''' Copies a layout and optionally converts it to a different type, setting the name and description of the
	''' copy appropriately.
	''' </summary>
	''' <param name="row"></param>
	''' <param name="type"></param>
	''' <returns></returns>
	Public Function CopyLayoutTo(ByVal row As UltraGridRow, ByVal type As ElvetixLayoutManager.LayoutType) As DataRow
		' This should never happen, but let's be extra safe.
		If row Is Nothing Then Return Nothing

		' Get the existing layout and retrieve the image (important to do this before conversion, since the conversion
		' does not copy the image, but the copy should have it so the wizard will show the image.
		Dim layoutOld As ElvetixLayoutManager.ElvetixLayout = GetLayoutFromRow(row, True)
		If layoutOld Is Nothing Then Return Nothing
		layoutOld.LayoutImage = GetLayoutImageFromRow(row)

		' Convert to the target type.
		Dim layout As ElvetixLayoutManager.ElvetixLayout = ElvetixLayoutManager.ElvetixLayoutManager.ConvertLayoutToType(layoutOld, type)

		' Set the new name.
		layout.Name = "Copy of " + layoutOld.Name
		' Type is set after conversion because it is what AddScreenLayoutInternal stores in
		' Layout_Screen.
		layout.Type = type

		' Add the layout to the grid.
		Dim drLayout As DataRow = Nothing
		drLayout = AddLayout(layout)

		' Set focus to the added layout.
		Dim grid As UltraGrid = DirectCast(row.Band.Layout.Grid, UltraGrid)
		' Expanding all rows means the new row is shown when it becomes active.
		grid.Rows.ExpandAll(True)
		Dim drLayoutRow As UltraGridRow = grid.GetBoundDataRow(drLayout)
		grid.Selected.Rows.Clear()
		grid.ActiveRow = drLayoutRow
		If drLayoutRow IsNot Nothing Then drLayoutRow.Selected = True
		Return drLayout
	End Function


	''' <summary>
	''' Gets the layout information from a row in the grid.
	''' </summary>
	''' <param name="row"></param>
	''' <param name="bUpdateLayoutInfo">If true, when completes, the layout will contain the latest name and description from the grid.</param>
	''' <returns></returns>
	Public Function GetLayoutFromRow(ByVal row As UltraGridRow, ByVal bUpdateLayoutInfo As Boolean) As ElvetixLayoutManager.ElvetixLayout
		Dim layoutbin As Byte() = CType(row.Cells("Layout_Data").Value, Byte())
		' Layout_Data holds UTF-8 XML, matching the encoding used when it was written in
		' AddScreenLayoutInternal.
		Dim layout_txt As String = System.Text.Encoding.UTF8.GetString(layoutbin)
		Dim layout As ElvetixLayoutManager.ElvetixLayout = Nothing
		Dim layouts As ElvetixLayoutManager.ElvetixLayout() = New ElvetixLayoutManager.ElvetixLayoutXmlReader().ReadLayouts(layout_txt)
		' Only the first layout in the data is used. If none can be read, Nothing is returned.
		If layouts IsNot Nothing AndAlso layouts.Length > 0 Then
			layout = layouts(0)
		End If
		If layout IsNot Nothing Then
			' The grid's name and description cells take precedence over the values stored in
			' the XML.
			If bUpdateLayoutInfo Then
				Dim name As String = Convert.ToString(row.Cells("Layout_Name").Value)
				Dim descr As String = Convert.ToString(row.Cells("Layout_Description").Value)

				layout.Name = name
				layout.Description = descr
			End If
		End If

		Return layout
	End Function


	''' <summary>
	''' Gets the type from the row in the grid.
	''' </summary>
	''' <param name="row">The row made from the layout.</param>
	''' <returns></returns>
	Public Function GetLayoutType(ByVal row As UltraGridRow) As ElvetixLayoutManager.LayoutType
		' Layout_Screen holds the integer value of the LayoutType enum, as written in
		' AddScreenLayoutInternal.
		Return CType(Convert.ToInt32(row.Cells("Layout_Screen").Value), ElvetixLayoutManager.LayoutType)
	End Function


	''' <summary>
	''' Gets the row's layout_id col.
	''' </summary>
	''' <param name="row">The row.</param>
	''' <returns>The layout id.</returns>
	Public Function GetLayoutId(ByVal row As UltraGridRow) As Integer
		Return Convert.ToInt32(row.Cells("Layout_ID").Value)
	End Function


	''' <summary>
	''' Gets the image of a screen layout that is stored in a byte array in the database, either from the cache, from the
	''' row, or directly from the server in awkward cases that can occur for expediency reasons.
	''' </summary>
	''' <param name="row"></param>
	''' <returns></returns>
	Public Function GetLayoutImageFromRow(ByVal row As UltraGridRow) As Image
		' This id is used to cache the image in case we are asked to return the same image a second time.
		Dim nLayoutId As Integer = ManageScreenLayoutsHelper.GetLayoutId(row)

		Dim bmp As Image = Nothing

		' If the image is in the cache, simply return it. In the cache it has already been converted to an image
		' so we're saving quite a lot of time in such scenarios.
		If _hshCachedLayoutImages.ContainsKey(nLayoutId) Then
			bmp = _hshCachedLayoutImages(nLayoutId)
		ElseIf Not Convert.IsDBNull(row.Cells("Layout_Image").Value) Then
			Dim imagebin As Byte() = CType(row.Cells("Layout_Image").Value, Byte())

			bmp = ZenneRixData.BytesToImage(imagebin)
		Else
			' It's possible that we have a screen layout that does not have the image stored. This happens
			' when things are inserted into the database directly, instead of through this program (a somewhat
			' rare occurence, but in my opinion important enough to support robustly.
			bmp = GetImageFromServer(nLayoutId)

			' Cache it, as it's quite expensive to pull from the server.
			If bmp IsNot Nothing AndAlso Not _hshCachedLayoutImages.ContainsKey(nLayoutId) Then
				_hshCachedLayoutImages.Add(nLayoutId, bmp)
			End If
		End If
		Return bmp
	End Function


	''' <summary>
	''' Gets the image from the server given the layout id.
	''' </summary>
	''' <param name="layoutId">The layout id.</param>
	''' <returns>The bitmap.</returns>
	Private Function GetImageFromServer(ByVal layoutId As Integer) As Image
		' Pull the image for this layout directly from the server.
		Dim nImageDataColl As New Elvetix.Contracts.Data.Asset.IntraImageDataCollection()
		' The server is asked for one LayoutData image, keyed by the layout id as a string.
		nImageDataColl.Add(New Elvetix.Contracts.Data.Asset.IntraImageData() With {.ID = layoutId.ToString(), .ElvetixImageType = Elvetix.Contracts.Data.Asset.IntraImageType.LayoutData})
		Dim bmpDataColl As Elvetix.Contracts.Data.Asset.IntraImageDataCollection = ZenneRixData.GetImageData(nImageDataColl)

		' The result is looked up by image type. If it is missing or empty, the method returns
		' Nothing.
		If bmpDataColl.Contains(Elvetix.Contracts.Data.Asset.IntraImageType.LayoutData) Then
			Return ZenneRixData.BytesToImage(bmpDataColl(Elvetix.Contracts.Data.Asset.IntraImageType.LayoutData).ImageData)
		End If

		Return Nothing
	End Function

	''' <summary>
	''' Clears the cached screen layouts.
	''' </summary>
	Public Sub ClearCachedLayoutImages()
		If _hshCachedLayoutImages IsNot Nothing Then
			' Images handed out from the cache are disposed here, so callers must not use them
			' after this call.
			For Each bmp As Image In _hshCachedLayoutImages.Values
				bmp.Dispose()
			Next bmp
			_hshCachedLayoutImages.Clear()
		End If
	End Sub


	''' <summary>
	''' Exports the currently selected layouts.
	''' </summary>
	''' <param name="owner">The owner of the save dialog.</param>
	''' <param name="grid">The grid to export from.</param>
	''' <returns></returns>
	Public Function ExportSelectedLayouts(ByVal owner As System.Windows.Forms.IWin32Window, ByVal grid As UltraGrid) As Boolean
		' With no active or selected rows, an error is shown and False is returned without
		' opening the save dialog.
		Dim rows As UltraGridRow() = grid.GetActiveAndSelectedDataRows(True)
		If ((rows Is Nothing) OrElse (rows.Length <= 0)) Then
			MessageBox.Show("You muse selct one or more screen layouts to export.", "No Layouts Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		Using sfd As New SaveFileDialog()
			sfd.Filter = "Elvetix Layout File|*.ilx"
			If sfd.ShowDialog(owner) = DialogResult.OK Then
				' Write out all the layouts in one file.
				Dim writer As New ElvetixLayoutManager.ElvetixLayoutXmlWriter(sfd.FileName)
				Try
					For Each row As UltraGridRow In rows
						' Get the image.
						Dim img As Image = ManageScreenLayoutsHelper.GetLayoutImageFromRow(row)

						' Get the layout object.
						Dim layout As ElvetixLayoutManager.ElvetixLayout = Nothing
						layout = ManageScreenLayoutsHelper.GetLayoutFromRow(row, True)
						If layout Is Nothing Then Continue For
						layout.LayoutImage = img

						' Write the layout.
						writer.WriteLayout(layout)
					Next row
				Finally
					' Closed once, after the loop (also when writing fails), so the layouts written share
					' one file. A row whose layout can't be read is skipped.
					writer.Close()
				End Try
				Return True
			End If
		End Using
		' False is also returned when the save dialog is cancelled.
		Return False
	End Function


#End Region ' Shared Methods

#Region " Private Methods "

	''' <summary>
	''' Saves a new screen layout in the database.
	''' </summary>
	''' <param name="layout">The new screen layout.</param>
	''' <returns>DataRow</returns>
	Public Function AddScreenLayoutInternal(ByVal layout As ElvetixLayoutManager.ElvetixLayout) As DataRow
		' Get the screen layouts dataset.
		Dim dsScreenLayouts As DataSet = ZenneRixData.GetScreenLayouts()
		' Check if the dataset got the data.
		If dsScreenLayouts Is Nothing Then Return Nothing

		' Create a new screen layout.
		Dim image As Image = layout.LayoutImage
		layout.LayoutImage = Nothing	' set the image to null temporarily since we're storing it elsewhere.

		' Get the layout string.
		Dim sw = New TalriTia.Core.IO.StringWriterWithEncoding(System.Text.Encoding.UTF8)
		Dim barrLayoutData As Byte() = Nothing
		Dim writer As ElvetixLayoutManager.ElvetixLayoutXmlWriter = New ElvetixLayoutManager.ElvetixLayoutXmlWriter(sw)
		' Write out the layout.
		writer.WriteLayout(layout, layout.Type, Nothing)

		' Ensure that writer has written all data to the StringWriter object before using it
		sw.Flush()

		' Buzz off, writer; we're done with you for now.
		writer.Close()
		' The text is taken only after the writer is closed, so it holds the complete XML.
		barrLayoutData = System.Text.Encoding.UTF8.GetBytes(sw.ToString())
		sw.Dispose()

		Dim drLayout As DataRow = Nothing
		' NewRow does not put the row in the table; the table only changes at Rows.Add, after
		' the id is assigned.
		drLayout = dsScreenLayouts.Tables(0).NewRow()
		If image IsNot Nothing Then
			Using ms As New System.IO.MemoryStream()
				image.Save(ms, Imaging.ImageFormat.Png)
				ms.Flush()	' Make sure all info from ms is transferred to barr.
				drLayout("Layout_Image") = ms.ToArray()
			End Using
		End If
		drLayout("Layout_Data") = barrLayoutData
		drLayout("Layout_Screen") = Convert.ToInt32(layout.Type)
		drLayout("Layout_Name") = layout.Name
		drLayout("Layout_Description") = layout.Description
		layout.LayoutImage = image	' restore the layout with its image.

		' Set up the record so it is ready to insert.
		Dim elvetixLayoutInsertRec As New ScreenLayoutRecord(drLayout)

		' Get a new primary key.
		Dim layoutId As Double = ZenneRixData.GetMaxValue(drLayout.Table, "Layout_ID")
		' Worked number: if the highest Layout_ID in the table is 41, the new row gets 42. The
		' id is set after the ScreenLayoutRecord is built and before Rows.Add.
		layoutId += 1
		drLayout("Layout_ID") = Convert.ToInt32(layoutId)
		drLayout.Table.Rows.Add(drLayout)
		Return drLayout
	End Function

#End Region ' Private Methods

End Module
