' Provides a two-grid picker for choosing which fields a search returns and the order they appear
' in. The left grid lists every field that can be chosen, grouped under label rows, and the right
' grid lists the chosen fields. Moving a field right marks its left-hand DataRow as Deleted and
' adds a new row to the output table. Moving it back deletes that output row and calls
' RejectChanges on the left-hand row, which restores it in its original slot. Two dictionaries map
' each field to its row in each table, and every move goes through AssignOutputFields or
' RemoveOutputFields so that the dictionaries and tables stay in step.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Core.Win.UI
Imports ElriNor.Core
Imports ElriNor.CSharp

Public Class SearchOutputControl2
    Implements ISearchOutputsControl

    ''' <summary>
    ''' Display names for the built-in fields, shared by every instance and filled only once, on
    ''' first construction. The asset name and the resource strings are read at that moment, so
    ''' later instances reuse those captured texts.
    ''' </summary>
    Private Shared _hshFieldNames As Dictionary(Of Elvetix.Contracts.Data.Search.SearchOutputFields, String)

    'data source objects for the grids
    Private _hshAvailableFields As Dictionary(Of SearchOutputField, DataRow)
    ''' <summary>
    ''' Maps each chosen field to the row created for it in the output table. A field is a key here
    ''' only while its available row is in the Deleted state.
    ''' </summary>
    Private _hshOutputFields As Dictionary(Of SearchOutputField, DataRow)

#Region "Constants"
    ''' <summary>
    ''' Column that holds the display text shown in both grids.
    ''' </summary>
    Private Const COL_NAME As String = "Name"
    ''' <summary>
    ''' Column that holds the SearchOutputField object. A DBNull value marks a group label row,
    ''' which can't be chosen.
    ''' </summary>
    Private Const COL_TAG As String = "Tag"
#End Region '#Region "Constants"

#Region "Init and Shutdown Methods"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(gridAvailableFields)
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(gridOutputFields)
        gridAvailableFields.SyncWithCurrencyManager = False
        gridOutputFields.SyncWithCurrencyManager = False

        ' Built only when the shared map is still empty, so every later control reuses the same
        ' names.
        If _hshFieldNames Is Nothing Then

            _hshFieldNames = New Dictionary(Of Elvetix.Contracts.Data.Search.SearchOutputFields, String)
            Dim assetName = ZenneRixData.GetProfileSettings.SpeedConsole.AssetName

            ' Uses the configured asset name plus " #", so an asset name of "Item" gives the
            ' header "Item #".
            _hshFieldNames.Add(SearchOutputFields.asset_id, assetName + " #")

            _hshFieldNames.Add(SearchOutputFields.parent_id, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("parent_id"))
            _hshFieldNames.Add(SearchOutputFields.status_id, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("status"))
            _hshFieldNames.Add(SearchOutputFields.status_category_id, "Status Category")
            _hshFieldNames.Add(SearchOutputFields.owner_id, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner_id"))
            _hshFieldNames.Add(SearchOutputFields.owner_fullname, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("fullname")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")})")
            _hshFieldNames.Add(SearchOutputFields.owner_last_name, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_name")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")})")
            _hshFieldNames.Add(SearchOutputFields.owner_first_name, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("first_name")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")})")
            _hshFieldNames.Add(SearchOutputFields.owner_mailaddr, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("email_address")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")})")
            _hshFieldNames.Add(SearchOutputFields.first_scan_date, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("first_scan_date"))
            _hshFieldNames.Add(SearchOutputFields.last_scan_date, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_scan_date"))
            _hshFieldNames.Add(SearchOutputFields.extl_carrier_name, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("external_carrier"))
            _hshFieldNames.Add(SearchOutputFields.cur_location_name, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("current_location"))
            _hshFieldNames.Add(SearchOutputFields.last_scanned_by, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_scanned_by"))
            _hshFieldNames.Add(SearchOutputFields.last_client_type_name, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_scanned_client_type"))
            _hshFieldNames.Add(SearchOutputFields.last_client_name, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_scanned_client_name"))
            _hshFieldNames.Add(SearchOutputFields.recip_id, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination_id"))
            _hshFieldNames.Add(SearchOutputFields.recip_fullname, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("fullname")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")})")
            _hshFieldNames.Add(SearchOutputFields.recip_first_name, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("first_name")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")})")
            _hshFieldNames.Add(SearchOutputFields.recip_last_name, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("last_name")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")})")
            _hshFieldNames.Add(SearchOutputFields.recip_mailaddr, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("email_address")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")})")
            _hshFieldNames.Add(SearchOutputFields.cur_device_id, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("current_id"))
            _hshFieldNames.Add(SearchOutputFields.signature_img_sig, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("signature"))
            _hshFieldNames.Add(SearchOutputFields.photo_img_photo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("photo"))
            _hshFieldNames.Add(SearchOutputFields.barcode_font, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("barcode")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("font")})")
            _hshFieldNames.Add(SearchOutputFields.barcode_img, $"{Intra.Resources.Core.ResourceValuesContext.Instance.GetString("barcode")} ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("image")})")

        End If

        ' The available table must be built first, because CreateAvailableFieldsDataSource also
        ' creates both dictionaries. SetDefaultOutputs below goes through Clear, which would fail
        ' on null dictionaries.
        gridAvailableFields.DataSource = CreateAvailableFieldsDataSource()
        gridOutputFields.DataSource = CreateOutputFieldsDataSource()
        btnAddOutputField.ImageSize = New Size(20, 20)
        btnRemoveOutputField.ImageSize = New Size(20, 20)
        btnAddOutputField.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        btnAddOutputField.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
        btnRemoveOutputField.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        btnRemoveOutputField.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
        ' With the new theme, the arrow images are drawn from an icon font at 20x20 to match
        ' ImageSize. Otherwise, bitmap resources are used.
        If ZenneRixUiHelper.UseNewTheme Then
            btnAddOutputField.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{fas-angle-double-right}", 20, 20, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
            btnRemoveOutputField.Appearance.Image = Elvetix.Core.Win.UI.FontIcons.IconFontHelper.CreateImage2("{fas-angle-double-left}", 20, 20, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
        Else
            btnAddOutputField.Appearance.Image = SharedResourceHelper.AssignToArrows_20x20
            btnRemoveOutputField.Appearance.Image = SharedResourceHelper.RemoveFromArrows_20x20

        End If
        ' Use the default search outputs
        SetDefaultOutputs()
        ' AssignOutputFields leaves its newly added rows selected, so the selection is cleared and
        ' the remove button is re-evaluated for an empty selection.
        ClearGridSelections(gridOutputFields)
        UpdateRemoveOutputFieldsButtonState()

        InitResourceStrings()
    End Sub

#End Region '#Region "Init and Shutdown Methods"

#Region "Private Methods"

    Private Sub InitResourceStrings()

        lblInstructions.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_searchoutput_instructions")
        gridAvailableFields.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("available_fields")
        gridOutputFields.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("output_fields")
        lblSearchOutputDescription.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("msg_searchoutput_details")

    End Sub

    ''' <summary>
    ''' Builds the left-hand table in a fixed group order: built-in fields first, then asset custom
    ''' fields, notes custom fields, owner fields and destination fields. Each group after the
    ''' built-in fields is headed by a label row whose Tag is Nothing (DBNull). This function also
    ''' creates fresh dictionaries, so calling it discards all current output mappings.
    ''' </summary>
    Private Function CreateAvailableFieldsDataSource() As DataTable

        Dim ds = New DataSet()
        Dim dt = New DataTable()
        ds.Tables.Add(dt)

        dt.Columns.Add(COL_NAME, GetType(String))
        dt.Columns.Add(COL_TAG, GetType(SearchOutputField))

        'Standard Search Fields
        For Each pair In _hshFieldNames
            ' Owner and destination fields are skipped here so they can be added later under their
            ' own label rows, in an explicit order.
            Select Case pair.Key
                Case SearchOutputFields.owner_id,
                    SearchOutputFields.owner_fullname,
                    SearchOutputFields.owner_first_name,
                    SearchOutputFields.owner_last_name,
                    SearchOutputFields.owner_mailaddr,
                    SearchOutputFields.recip_id,
                    SearchOutputFields.recip_fullname,
                    SearchOutputFields.recip_first_name,
                    SearchOutputFields.recip_last_name,
                    SearchOutputFields.recip_mailaddr

                Case Else
                    dt.Rows.Add(New Object() {pair.Value, New SearchOutputField(pair.Key)})
            End Select
        Next 'Standard Search Fields
        'Asset Information
        Dim varsDescrItem As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetItemVars
        ' The asset label row is added only when at least one asset custom field is enabled, so an
        ' empty group shows no heading. Disabled fields are skipped one by one.
        If varsDescrItem.EnabledCount > 0 Then
            dt.Rows.Add(New Object() {Intra.Resources.Core.ResourceValuesContext.Instance.GetString("asset_information"), Nothing})
            For Each varDescrItem In varsDescrItem
                If (varDescrItem.Enabled) Then
                    dt.Rows.Add(New Object() {varDescrItem.Name, New SearchOutputField(SearchOutputFields.custitem_set, varDescrItem.Id)})
                End If
            Next
        End If

        'Notes Information
        Dim varsDescrNotes As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetHistoryVars
        ' The notes group follows the same rule: a label row is added only if an enabled notes
        ' field exists.
        If varsDescrNotes.EnabledCount > 0 Then
            dt.Rows.Add(New Object() {Intra.Resources.Core.ResourceValuesContext.Instance.GetString("notes_information"), Nothing})
            For Each varDescrNotes In varsDescrNotes
                If (varDescrNotes.Enabled) Then
                    dt.Rows.Add(New Object() {varDescrNotes.Name, New SearchOutputField(SearchOutputFields.custhistnotes_set, varDescrNotes.Id)})
                End If
            Next
        End If

        'Source Information
        Dim varsDescrUser As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetRecipVars

        ' Unlike the custom groups, the owner heading and its five fixed fields are always added.
        ' The indexer lookups rely on those keys having been put in the shared map.
        dt.Rows.Add(New Object() {Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner_information"), Nothing})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.owner_fullname), New SearchOutputField(SearchOutputFields.owner_fullname)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.owner_last_name), New SearchOutputField(SearchOutputFields.owner_last_name)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.owner_first_name), New SearchOutputField(SearchOutputFields.owner_first_name)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.owner_mailaddr), New SearchOutputField(SearchOutputFields.owner_mailaddr)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.owner_id), New SearchOutputField(SearchOutputFields.owner_id)})

        'Custom user fields
        If varsDescrUser.EnabledCount > 0 Then
            For Each varDescrUser In varsDescrUser
                If (varDescrUser.Enabled) Then
                    ' The same custom user fields appear twice, once here tagged custcontact_set
                    ' with an owner suffix, and once below tagged custrecip_set with a destination
                    ' suffix. The two tags differ, so each copy is a separate field.
                    dt.Rows.Add(New Object() {varDescrUser.Name + $" ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")})", New SearchOutputField(SearchOutputFields.custcontact_set, varDescrUser.Id)})
                End If
            Next
        End If

        'Destination Information
        dt.Rows.Add(New Object() {Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination_information"), Nothing})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.recip_fullname), New SearchOutputField(SearchOutputFields.recip_fullname)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.recip_last_name), New SearchOutputField(SearchOutputFields.recip_last_name)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.recip_first_name), New SearchOutputField(SearchOutputFields.recip_first_name)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.recip_mailaddr), New SearchOutputField(SearchOutputFields.recip_mailaddr)})
        dt.Rows.Add(New Object() {_hshFieldNames(SearchOutputFields.recip_id), New SearchOutputField(SearchOutputFields.recip_id)})

        'Custom user fields
        If varsDescrUser.EnabledCount > 0 Then
            For Each varDescrUser In varsDescrUser
                If (varDescrUser.Enabled) Then
                    dt.Rows.Add(New Object() {varDescrUser.Name + $" ({Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")})", New SearchOutputField(SearchOutputFields.custrecip_set, varDescrUser.Id)})
                End If
            Next
        End If

        ' Reset here so that the row maps always match the table just built. Any previously chosen
        ' field is dropped.
        _hshAvailableFields = New Dictionary(Of SearchOutputField, DataRow)
        _hshOutputFields = New Dictionary(Of SearchOutputField, DataRow)

        ' Indexes every non-label row by its tag. Dictionary.Add throws if two rows carry tags
        ' that compare equal.
        For Each dr As DataRow In dt.Rows
            If Not Convert.IsDBNull(dr(COL_TAG)) Then
                _hshAvailableFields.Add(DirectCast(dr(COL_TAG), SearchOutputField), dr)
            End If
        Next

        ' Committing moves every row from Added to Unchanged. Without this, Delete in
        ' AssignOutputFields would remove an Added row outright instead of marking it Deleted, and
        ' RejectChanges could not bring it back.
        dt.AcceptChanges()
        Return dt
    End Function

    ''' <summary>
    ''' Creates and returns the data source table for the output fields
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateOutputFieldsDataSource() As DataTable
        Dim ds = New DataSet()
        Dim dt = New DataTable()
        ds.Tables.Add(dt)

        dt.Columns.Add(COL_NAME, GetType(String))
        dt.Columns.Add(COL_TAG, GetType(SearchOutputField))

        Return dt
    End Function

    ''' <summary>
    ''' Collects the tags of the selected left-hand rows, skipping label rows and non-data rows such
    ''' as the filter row, then moves them all in one call.
    ''' </summary>
    Private Sub AssignSelectedOutputFields()
        Dim outputs = New List(Of SearchOutputField)
        For Each row In gridAvailableFields.Selected.Rows
            'Prevent group labels from being assigned
            If Not IsLabelRow(row) AndAlso row.IsDataRow Then
                outputs.Add(DirectCast(row.GetCellValue(COL_TAG), SearchOutputField))
            End If
        Next
        AssignOutputFields(outputs.ToArray())
    End Sub

    ''' <summary>
    ''' Moves the specified output fields from the 'available fields' list into the 'output fields' list
    ''' </summary>
    ''' <param name="outputFields">The output fields to move</param>
    ''' <returns>Always False</returns>
    Private Function AssignOutputFields(ParamArray outputFields() As SearchOutputField) As Boolean
        ' Each field is moved only when it is a known available field whose row isn't already
        ' Deleted. Unknown fields, such as a default name that matches no row, and repeated fields
        ' are skipped silently. Lookups depend on SearchOutputField equality, because callers pass
        ' new instances rather than the stored tags.
        Dim outputTable = DirectCast(gridOutputFields.DataSource, DataTable)

        ' Cleared first so that, afterwards, only the rows added by this call are selected in the
        ' output grid.
        ClearGridSelections(gridOutputFields)

        For Each f In outputFields
            If _hshAvailableFields.ContainsKey(f) Then
                Dim dr As DataRow = _hshAvailableFields(f)
                ' A Deleted state means the field is already on the right. Skipping it keeps
                ' _hshOutputFields.Add from throwing on a duplicate key.
                If dr.RowState <> DataRowState.Deleted Then
                    ' The name is read before Delete, because a Deleted row's current values can
                    ' no longer be read.
                    Dim name As String = Convert.ToString(dr(COL_NAME))
                    ' Marks the row Deleted, which hides it from the grid while keeping it in the
                    ' table and in _hshAvailableFields for a later restore.
                    dr.Delete()
                    Dim drNew As DataRow = outputTable.Rows.Add(name, f)
                    _hshOutputFields.Add(f, drNew)

                    ' Finds the grid row bound to the new DataRow. When one is returned, it
                    ' becomes active and selected, so the last moved field ends up active.
                    Dim activeRow = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetBoundDataRow(gridOutputFields, drNew)
                    If activeRow IsNot Nothing Then
                        gridOutputFields.ActiveRow = activeRow
                        gridOutputFields.Selected.Rows.Add(activeRow)
                    End If
                End If
            End If
        Next

        ClearGridSelections(gridAvailableFields)
        UpdateAddOutputFieldsButtonState()

        ' The result is always False, and no caller shown here reads it.
        Return False
    End Function

    ''' <summary>
    ''' Same collection rule as AssignSelectedOutputFields, applied to the output grid's selection.
    ''' </summary>
    Private Sub RemoveSelectedOutputFields()
        Dim outputs = New List(Of SearchOutputField)
        For Each row In gridOutputFields.Selected.Rows
            If Not IsLabelRow(row) AndAlso row.IsDataRow Then
                outputs.Add(DirectCast(row.GetCellValue(COL_TAG), SearchOutputField))
            End If
        Next
        RemoveOutputFields(outputs.ToArray())
    End Sub

    ''' <summary>
    ''' Removes the specified output fields from the 'output fields' list 
    ''' </summary>
    ''' <param name="outputFields">The output fields to remove</param>
    Private Sub RemoveOutputFields(ParamArray outputFields() As SearchOutputField)
        Dim outputTable = DirectCast(gridOutputFields.DataSource, DataTable)
        ClearGridSelections(gridAvailableFields)

        For Each f In outputFields
            If _hshOutputFields.ContainsKey(f) Then
                ' An output row that is still Added is removed at once by Delete. A row that was
                ' committed by an earlier AcceptChanges is only marked, and the AcceptChanges call
                ' below drops it.
                _hshOutputFields(f).Delete()
                _hshOutputFields.Remove(f)

                If _hshAvailableFields.ContainsKey(f) Then
                    Dim dr As DataRow = _hshAvailableFields(f)
                    ' Undoes the Delete made in AssignOutputFields and returns the row to
                    ' Unchanged, so the field is selectable again.
                    dr.RejectChanges()

                    Dim activeRow = TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.GetBoundDataRow(gridAvailableFields, dr)
                    If activeRow IsNot Nothing Then
                        gridAvailableFields.ActiveRow = activeRow
                        gridAvailableFields.Selected.Rows.Add(activeRow)
                    End If
                End If
            End If
        Next

        ' Commits the output table so that Deleted rows are gone and the remaining rows become
        ' Unchanged. A later Delete on them is then likewise finalised here.
        outputTable.AcceptChanges()

        ClearGridSelections(gridOutputFields)
        UpdateRemoveOutputFieldsButtonState()
        UpdateAddOutputFieldsButtonState()
    End Sub

    ''' <summary>
    ''' Resets the active row and every kind of selection. The add and remove buttons read these to
    ''' decide their enabled state.
    ''' </summary>
    Private Sub ClearGridSelections(grid As UltraGrid)
        grid.ActiveRow = Nothing
        grid.Selected.Rows.Clear()
        grid.Selected.Cells.Clear()
        grid.Selected.Columns.Clear()
    End Sub

#End Region '#Region "Private Methods"

#Region "Event Handlers"

    Private Sub gridAvailableFields_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles gridAvailableFields.DoubleClickRow
        AssignSelectedOutputFields()
    End Sub

    Private Sub gridOutputFields_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles gridOutputFields.DoubleClickRow
        RemoveSelectedOutputFields()
    End Sub

    ''' <summary>
    ''' Configures the left grid as read-only, with a filter row for searching by name and no row
    ''' selectors. Clicking a name cell selects the whole row.
    ''' </summary>
    Private Sub gridAvailableFields_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles gridAvailableFields.InitializeLayout
        Dim dt = DirectCast(CType(sender, UltraGrid).DataSource, DataTable)
        Dim band = e.Layout.Bands(0)
        e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.BorderStyleCell = UIElementBorderStyle.None
        e.Layout.Override.BorderStyleRow = UIElementBorderStyle.None

        Dim visiblePosition As Integer = 0

        'Output Tag Name Column
        With band.Columns(COL_NAME)
            .Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("field_name")
            .Hidden = False
            .Header.VisiblePosition = visiblePosition
            .CellActivation = Activation.Disabled
            .CellClickAction = CellClickAction.RowSelect

            visiblePosition += 1
        End With 'Name column


    End Sub

    ''' <summary>
    ''' Label rows take the shared label appearance. Field rows get their borders set to the
    ''' container background colour, which hides the grid lines between them.
    ''' </summary>
    Private Sub gridAvailableFields_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles gridAvailableFields.InitializeRow
        If e.Row.IsDataRow Then
            If Not IsLabelRow(e.Row) Then
                Dim outputField As SearchOutputField = DirectCast(e.Row.GetCellValue(COL_TAG), SearchOutputField)

                e.Row.Appearance.BorderColor = ZenneRixUiHelper.ContainerBackgroundColor
                e.Row.CellAppearance.BorderColor = ZenneRixUiHelper.ContainerBackgroundColor
            Else
                e.Row.Appearance = ZenneRixUiHelper.LabelToolAppearance
            End If

        ElseIf e.Row.IsFilterRow Then
            ' The name column is disabled for editing in general, so the filter row's cell must be
            ' allowed edit explicitly for typing filter text to work.
            e.Row.Cells(COL_NAME).Activation = Activation.AllowEdit
        End If
    End Sub

    Private Sub gridOutputFields_AfterRowActivate(sender As Object, e As EventArgs) Handles gridOutputFields.AfterRowActivate
        UpdateRemoveOutputFieldsButtonState()
    End Sub

    Private Sub gridAvailableFields_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles gridAvailableFields.AfterSelectChange
        UpdateAddOutputFieldsButtonState()
    End Sub

    Private Sub gridOutputFields_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles gridOutputFields.AfterSelectChange
        UpdateRemoveOutputFieldsButtonState()
    End Sub

    Private Sub gridOutputFields_AfterRowsDeleted(sender As Object, e As EventArgs) Handles gridOutputFields.AfterRowsDeleted

    End Sub

    ''' <summary>
    ''' Cancels the grid's own delete and its prompt, and routes the rows through RemoveOutputFields
    ''' instead. A plain grid delete would leave the dictionaries out of step and would never
    ''' restore the left-hand rows.
    ''' </summary>
    Private Sub gridOutputFields_BeforeRowsDeleted(sender As Object, e As BeforeRowsDeletedEventArgs) Handles gridOutputFields.BeforeRowsDeleted
        e.Cancel = True
        e.DisplayPromptMsg = False
        Dim outputs = New List(Of SearchOutputField)
        For Each row In e.Rows
            If Not IsLabelRow(row) AndAlso row.IsDataRow Then
                outputs.Add(DirectCast(row.GetCellValue(COL_TAG), SearchOutputField))
            End If
        Next
        RemoveOutputFields(outputs.ToArray())
    End Sub

    ''' <summary>
    ''' Same read-only setup as the left grid, but with row selectors shown and no filter row.
    ''' </summary>
    Private Sub gridOutputFields_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles gridOutputFields.InitializeLayout
        Dim dt = DirectCast(CType(sender, UltraGrid).DataSource, DataTable)
        Dim band = e.Layout.Bands(0)
        e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        Dim visiblePosition As Integer = 0

        'Output Tag Name Column
        With band.Columns(COL_NAME)
            .Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("field_name")
            .Hidden = False
            .Header.VisiblePosition = visiblePosition
            .CellActivation = Activation.Disabled
            .CellClickAction = CellClickAction.RowSelect

            visiblePosition += 1
        End With 'Name column


    End Sub

    Private Sub gridOutputFields_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles gridOutputFields.InitializeRow


    End Sub

    Private Sub gridAvailableFields_AfterRowActivate(sender As Object, e As EventArgs) Handles gridAvailableFields.AfterRowActivate
        ' Disallow activation/selection of a group label row
        Dim grid = DirectCast(sender, UltraGrid)
        ' Label rows may not stay active or selected. Both are dropped before the add button's
        ' state is recomputed.
        If (IsLabelRow(grid.ActiveRow)) Then
            grid.ActiveRow.Selected = False
            grid.ActiveRow = Nothing
        End If

        UpdateAddOutputFieldsButtonState()
    End Sub

    Private Function IsLabelRow(row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        ' A label row is a data row whose Tag is DBNull. A null row, or a row such as the filter
        ' row, is not a label.
        Return row IsNot Nothing AndAlso row.IsDataRow AndAlso Convert.IsDBNull(row.GetCellValue(COL_TAG))
    End Function

#End Region '#Region "Event Handlers"

#Region "ISearchOutputControl Methods"

    ''' <summary>
    ''' Rebuilds both tables from current settings, so custom fields are re-read. Every chosen field
    ''' is dropped. The dictionaries are recreated again inside CreateAvailableFieldsDataSource.
    ''' </summary>
    Public Sub Clear() Implements ISearchOutputsControl.Clear
        _hshAvailableFields.Clear()
        _hshOutputFields.Clear()
        gridAvailableFields.DataSource = CreateAvailableFieldsDataSource()
        gridOutputFields.DataSource = CreateOutputFieldsDataSource()
    End Sub

    ''' <summary>
    ''' Hidden from designer serialization so the form designer doesn't persist the chosen fields
    ''' into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OutputFields As SearchOutputField() Implements ISearchOutputsControl.OutputFields
        Get
            Dim outputs As List(Of SearchOutputField) = New List(Of SearchOutputField)(10)
            ' Reads the grid's rows rather than the DataTable. This way, the order set by drag and
            ' drop is the order that is returned.
            For Each row In gridOutputFields.Rows
                If Not IsLabelRow(row) AndAlso row.IsDataRow Then
                    Dim outputField As SearchOutputField = DirectCast(row.GetCellValue(COL_TAG), SearchOutputField)
                    ' FriendlyName is filled from the text shown in the grid before the field is
                    ' returned, for example "Current Location" for cur_location_name.
                    outputField.FriendlyName = Convert.ToString(row.GetCellValue(COL_NAME))
                    outputs.Add(outputField)
                End If
            Next

            Return outputs.ToArray()
        End Get
        Set(value As SearchOutputField())
            ' Always starts from a freshly built pair of tables. Passing Nothing therefore leaves
            ' every field available and nothing chosen.
            Clear()
            If value IsNot Nothing Then
                AssignOutputFields(value)
                ' Both selections are cleared because AssignOutputFields leaves the moved rows
                ' selected.
                ClearGridSelections(gridAvailableFields)
                ClearGridSelections(gridOutputFields)
            End If
        End Set
    End Property

    Public Sub SetDefaultOutputs() Implements ISearchOutputsControl.SetDefaultOutputs
        OutputFields = GetDefaultSearchOutputs()
    End Sub

    ''' <summary>
    ''' Shared, so the defaults can be read without an instance. A non-empty list of field names in
    ''' the client settings replaces the seven built-in defaults, which are used when that list is
    ''' null or empty.
    ''' </summary>
    Public Shared Function GetDefaultSearchOutputs() As SearchOutputField()
        Dim defaultOutputs As SearchOutputField() =
        {
            New SearchOutputField(SearchOutputFields.asset_id),
            New SearchOutputField(SearchOutputFields.owner_fullname),
            New SearchOutputField(SearchOutputFields.status_id),
            New SearchOutputField(SearchOutputFields.last_scan_date),
            New SearchOutputField(SearchOutputFields.extl_carrier_name),
            New SearchOutputField(SearchOutputFields.cur_location_name),
            New SearchOutputField(SearchOutputFields.last_scanned_by)
        }

        ' Any exception while reading the settings or building fields from the names is swallowed,
        ' and the built-in defaults are returned instead.
        Try
            Dim lDefaults() As String = ZenneRixData.GetClientSettings.Misc.SearchDefaultOutputs
            If lDefaults IsNot Nothing AndAlso lDefaults.Length > 0 Then
                Dim defaultOutputsList = New List(Of SearchOutputField)(lDefaults.Length)
                For Each sFld In lDefaults
                    defaultOutputsList.Add(New SearchOutputField(sFld))
                Next
                Return defaultOutputsList.ToArray()
            End If
        Catch ex As Exception
        End Try
        Return defaultOutputs
    End Function

#End Region '#Region "ISearchOutputControl Methods"


    Private Sub btnAddOutputField_Click(sender As Object, e As EventArgs) Handles btnAddOutputField.Click
        AssignSelectedOutputFields()
    End Sub

    ''' <summary>
    ''' Enter in the left grid moves its selection to the right, matching double-click and the add
    ''' button.
    ''' </summary>
    Private Sub gridAvailableFields_KeyDown(sender As Object, e As KeyEventArgs) Handles gridAvailableFields.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                AssignSelectedOutputFields()
        End Select
    End Sub

    ''' <summary>
    ''' Backspace or Delete in the output grid sends its selection back, matching double-click and
    ''' the remove button.
    ''' </summary>
    Private Sub gridOutputFields_KeyDown(sender As Object, e As KeyEventArgs) Handles gridOutputFields.KeyDown
        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                RemoveSelectedOutputFields()
        End Select
    End Sub

    Private Sub btnRemoveOutputField_Click(sender As Object, e As EventArgs) Handles btnRemoveOutputField.Click
        RemoveSelectedOutputFields()
    End Sub

    ''' <summary>
    ''' Starts a drag that carries the selected rows collection, which DragDrop reads back to
    ''' reorder rows within this grid.
    ''' </summary>
    Private Sub gridOutputFields_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gridOutputFields.SelectionDrag
        With CType(sender, UltraGrid)
            .DoDragDrop(.Selected.Rows, DragDropEffects.Move)
        End With
    End Sub

    Private Sub gridOutputFields_DragOver(sender As Object, e As DragEventArgs) Handles gridOutputFields.DragOver
        e.Effect = DragDropEffects.Move

        With CType(sender, UltraGrid)
            Dim point As Point

            point = .PointToClient(New Point(e.X, e.Y))

            ' Auto-scrolls while dragging near an edge. With a grid height of 300, a client Y
            ' below 20 scrolls up one line and a Y above 280 scrolls down one line.
            If (point.Y < 20) Then
                .ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
            ElseIf (point.Y > (.Height - 20)) Then
                .ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
            End If
        End With
    End Sub

    Private Sub gridOutputFields_DragDrop(sender As Object, e As DragEventArgs) Handles gridOutputFields.DragDrop
        With CType(sender, UltraGrid)
            ' Converts the screen drop point to client coordinates and walks up from the UI
            ' element under it to its row. Over a header or empty space, no row is found and the
            ' drop does nothing.
            Dim targetRow As UltraGridRow = CType(.DisplayLayout.UIElement.ElementFromPoint(.PointToClient(New Point(e.X, e.Y))).GetContext(GetType(UltraGridRow), True), UltraGridRow)
            Dim targetIndex As Integer

            If (targetRow IsNot Nothing) Then
                targetIndex = targetRow.Index
                Dim rows As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
                If rows IsNot Nothing Then
                    For Each row In rows
                        ' Each dragged row is moved to the target row's index in the grid's row
                        ' collection. Only the display order changes, which the OutputFields
                        ' getter then reports.
                        .Rows.Move(row, targetIndex)
                    Next
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The remove button is enabled when the output grid has an active row or any selected row.
    ''' </summary>
    Private Sub UpdateRemoveOutputFieldsButtonState()
        btnRemoveOutputField.Enabled = gridOutputFields.ActiveRow IsNot Nothing OrElse gridOutputFields.Selected.Rows.Count > 0
    End Sub

    ''' <summary>
    ''' The add button uses the same rule on the left grid. AfterRowActivate clears label rows
    ''' first, so a label alone doesn't enable it through activation.
    ''' </summary>
    Private Sub UpdateAddOutputFieldsButtonState()
        btnAddOutputField.Enabled = gridAvailableFields.ActiveRow IsNot Nothing OrElse gridAvailableFields.Selected.Rows.Count > 0
    End Sub

End Class
