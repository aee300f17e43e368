' Lets the user build an advanced search as an ordered list of clauses, each with a field, a
' comparison, a value, optional parentheses and an AND/OR link, and hands them out as an
' AdvancedSearchCriteria through ISearchCriteriaControl. The constructor creates the value editors
' and value lists, and InitControls fills the field picker from ZenneRixData. Choosing a field
' swaps in a matching value editor and comparison list. AddClause then validates the editors and
' appends a clause to _lsSearchClauses, the grid's data source, where InitializeRow rebuilds the
' same per-cell lists and styles. DateTime values are turned to UTC when criteria are read out and
' back to local time when criteria are loaded in, and parentheses balance is checked after each
' cell edit and in IsValidSearch.
Imports System.ComponentModel
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Elvetix.Core
Imports Elvetix.Core.Win.UI
Imports Elvetix.Contracts.Data
Imports Elvetix.Contracts.Data.Search
Imports ElriNor.Core

''' <summary>
''' Editor for advanced search criteria. The clause editors at the top build one clause at a time,
''' and the grid below shows and edits the clauses already added.
''' </summary>
Public Class AdvancedSearchCriteriaControl
    Implements ISearchCriteriaControl

    ''' <summary>
    ''' Grid column keys. The grid is bound to a BindingList of AdvancedSearchClause, so these
    ''' strings must match that type's property names for the band's Columns lookups to succeed.
    ''' </summary>
    Private Const COL_FIELD As String = "Field"
    Private Const COL_LEFTPAREN As String = "LeftParentheses"
    Private Const COL_RIGHTPAREN As String = "RightParentheses"
    Private Const COL_LOGICALOPERATOR As String = "LogicalOperator"
    Private Const COL_COMPARISONTYPE As String = "ComparisonType"
    Private Const COL_VALUE As String = "Value"
    ''' <summary>
    ''' Column names of the field DataTable built in InitControls. FIELD_VALUE_COL holds "Value"
    ''' just as COL_VALUE does, but the two are used on different tables and do not clash.
    ''' </summary>
    Private Const FIELD_DISPLAY_COL As String = "DisplayName"
    Private Const FIELD_VALUE_COL As String = "Value"

    ''' <summary>
    ''' Holds a single SearchLogicalOperator.None item with empty text. The first grid row uses it
    ''' so that no AND/OR shows before the first clause.
    ''' </summary>
    Private vlLogicalOpEmpty As ValueList
    Private vlLogicalOperators As ValueList
    ''' <summary>
    ''' Maps each selectable SearchFilterField to its display text for the grid's Field column.
    ''' Heading rows from the field table are left out.
    ''' </summary>
    Private vlFieldNames As ValueList
    ''' <summary>
    ''' Item values are parenthesis counts from 0 to 4. AreParenthesesBalanced adds and subtracts
    ''' these counts directly.
    ''' </summary>
    Private vlLeftParentheses As ValueList
    Private vlRightParentheses As ValueList
    ''' <summary>
    ''' Comparison lists are built once in the constructor and shared by the comparison selector and
    ''' by every grid row. GetComparisonTypeValueList picks which one applies to a field.
    ''' </summary>
    Private vlStringComparison As ValueList
    Private vlNumberComparison As ValueList
    Private vlAllComparison As ValueList
    Private vlBinaryComparison As ValueList
    Private vlDateComparison As ValueList

    ''' <summary>
    ''' Tells GetValueEditorControlType's callers which editor and cell style to use. The code
    ''' compares members only and stores RecipientNameEditor in a cell Tag; it does no arithmetic on
    ''' the numbers.
    ''' </summary>
    Private Enum ValueEditorType As Integer
        TextEditor = 1
        DateEditor = 13
        DropDownListEditor = 6
        DropDownEditor = 5
        NumericEditor = 34
        RecipientNameEditor = 2
    End Enum

    'Value editor controls
    Private dateTimeValueEditor As UltraDateTimeEditor
    ''' <summary>
    ''' Each editor is created once and reused. fieldSelector_ValueChanged places at most one of
    ''' them in layoutClauseEditor at a time.
    ''' </summary>
    Private textValueEditor As UltraTextEditor
    Private dropDownValueEditor As UltraComboEditor
    Private numericValueEditor As UltraNumericEditor
    Private recipientSelectionValueEditor As UltraTextEditor
    ''' <summary>
    ''' The editor now in the layout. It stays Nothing until a field is first chosen, and AddClause,
    ''' ValidateControls and ClearAddClauseEditors all act on whichever editor it holds.
    ''' </summary>
    Private currentValueEditorControl As Control = Nothing
    ''' <summary>
    ''' Backing list for searchClausesGrid. Its order is the clause order of the search, and adding
    ''' to it raises the grid's InitializeRow for the new row.
    ''' </summary>
    Private _lsSearchClauses As New BindingList(Of Elvetix.Contracts.Data.Search.AdvancedSearchClause)
    ''' <summary>
    ''' Row of the layoutClauseEditor table that holds the value editor. The editor always goes in
    ''' column 2 of that row.
    ''' </summary>
    Private valueEditorControlRowIndex As Integer = 2
    ''' <summary>
    ''' The "add as OR" item in btnAddClause's popup. Clear hides it, and AddClause shows it once at
    ''' least one clause exists.
    ''' </summary>
    Private addAsOrClauseButtonTool As ButtonTool

    ''' <summary>
    ''' Drop-down value lists per field, filled on first request by GetValueEditorDropDownList.
    ''' Entries are only ever added, never removed, so a list stays as first loaded for the life of
    ''' the control, even after Clear. Lookups depend on how SearchFilterField defines equality.
    ''' </summary>
    Private _valueEditorValueListCache As New Dictionary(Of SearchFilterField, ValueList)

    ''' <summary>
    ''' Builds the editors and value lists, then the field list, then binds the grid. Binding raises
    ''' the grid's InitializeLayout and InitializeRow, which read vlLeftParentheses,
    ''' vlRightParentheses, vlFieldNames and the comparison lists, so all of them must exist before
    ''' the DataSource line.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        fieldSelector.AccessibleName = COL_FIELD
        comparisonTypeSelector.AccessibleName = "Comparison Operator"
        ZenneRixUiHelper.SetupGridSharedDisplayLayout(searchClausesGrid)
        ZenneRixUiHelper.ApplyControlTheme(searchClausesGrid)


        ' The value editors share anchoring and TabIndex 2 because each takes the same cell of
        ' layoutClauseEditor when it is swapped in.
        dateTimeValueEditor = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dateTimeValueEditor.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.dateTimeValueEditor.TabIndex = 2
        ' Mask asks for both date and time. AddClause stores the editor's DateTime, which later
        ' goes through the UTC conversion in BuildAdvancedSearchCriteriaObject.
        dateTimeValueEditor.MaskInput = "{date} {time}"
        ' Every value editor sends KeyDown to ValueEditor_KeyDown, so Enter in any of them adds an
        ' AND clause.
        AddHandler dateTimeValueEditor.KeyDown, AddressOf ValueEditor_KeyDown

        textValueEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.textValueEditor.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.textValueEditor.TabIndex = 2
        ' Prompt text shown while the editor is empty, built from a localized resource string in
        ' angle brackets.
        textValueEditor.NullText = String.Format("<{0}>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("set_value"))
        textValueEditor.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        AddHandler textValueEditor.KeyDown, AddressOf ValueEditor_KeyDown

        numericValueEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numericValueEditor.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.numericValueEditor.TabIndex = 2
        ' Keeps the numeric editor in edit mode so its spin and text input work at once when it is
        ' placed in the layout.
        numericValueEditor.AlwaysInEditMode = True
        AddHandler numericValueEditor.KeyDown, AddressOf ValueEditor_KeyDown

        dropDownValueEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dropDownValueEditor.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.dropDownValueEditor.TabIndex = 2
        dropDownValueEditor.NullText = String.Format("<{0}>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("specify_value"))
        dropDownValueEditor.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance
        AddHandler dropDownValueEditor.KeyDown, AddressOf ValueEditor_KeyDown

        recipientSelectionValueEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.recipientSelectionValueEditor.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.recipientSelectionValueEditor.TabIndex = 2
        recipientSelectionValueEditor.NullText = String.Format("<{0}>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("set_value"))
        recipientSelectionValueEditor.NullTextAppearance = ZenneRixUiHelper.NullTextAppearance

        ' The search button's Tag carries SearchButtonMode.Search.
        ' recipientSelectionValueEditor_EditorButtonClick reads the Tag to choose what the button
        ' does.
        Dim searchButtonReci As EditorButtonBase = New EditorButton("Search")
        searchButtonReci.Appearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
        searchButtonReci.Tag = SearchButtonMode.Search
        recipientSelectionValueEditor.ButtonsRight.Add(searchButtonReci)
        AddHandler recipientSelectionValueEditor.KeyDown, AddressOf ValueEditor_KeyDown
        AddHandler recipientSelectionValueEditor.EditorButtonClick, AddressOf recipientSelectionValueEditor_EditorButtonClick

        ' AllowNull lets ClearAddClauseEditors set the value back to Nothing and show the prompt.
        ' DropDownList style allows only rows from the field table. Display and value members
        ' point at the two DataTable columns, so Value yields a SearchFilterField.
        fieldSelector.AllowNull = DefaultableBoolean.True
        fieldSelector.NullText = String.Format("<{0}>", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("choose_a_field"))
        fieldSelector.DropDownStyle = UltraComboStyle.DropDownList
        fieldSelector.DisplayLayout.ScrollStyle = ScrollStyle.Immediate
        fieldSelector.DisplayMember = FIELD_DISPLAY_COL
        fieldSelector.ValueMember = FIELD_VALUE_COL
        fieldSelector.MaxDropDownItems = 20

        ZenneRixUiHelper.SetNullTextAppearance(Me)
        ' Comparison lists by field kind. Each item's data value is a SearchComparisonType, and
        ' its text is the localized name, with the symbol appended where one exists.
        vlBinaryComparison = New ValueList
        vlStringComparison = New ValueList
        vlNumberComparison = New ValueList
        vlDateComparison = New ValueList
        vlAllComparison = New ValueList

        vlBinaryComparison.ValueListItems.Add(SearchComparisonType.EqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("equals") & " (=)")
        vlBinaryComparison.ValueListItems.Add(SearchComparisonType.NotEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_equals") & " (!=)")

        ' Holds the twelve string comparisons plus the four ordering comparisons, sixteen items in
        ' all. It is returned for history, owner and destination variables and for any field with
        ' no specific list.
        vlAllComparison.ValueListItems.Add(SearchComparisonType.EqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("equals") & " (=)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.NotEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_equals") & " (!=)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.Like, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("like") & " (*)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.Contains, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("contains"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.StartsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("starts_with"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.EndsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("ends_with"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.NotContains, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_contain"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.NotStartsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_start_with"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.NotEndsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_end_with"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.NotLike, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_like") & " (!*)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.IsEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_empty"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.IsNotEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_not_empty"))
        vlAllComparison.ValueListItems.Add(SearchComparisonType.GreaterThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than") & " (>)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.GreaterThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than_or_equal_to") & " (>=)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.LessThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than") & " (<)")
        vlAllComparison.ValueListItems.Add(SearchComparisonType.LessThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than_or_equal_to") & " (<=)")

        vlNumberComparison.ValueListItems.Add(SearchComparisonType.EqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("equals") & " (=)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.NotEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_equals") & " (!=)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.GreaterThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than") & " (>)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.GreaterThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than_or_equal_to") & " (>=)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.LessThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than") & " (<)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.LessThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than_or_equal_to") & " (<=)")
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.IsEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_empty"))
        vlNumberComparison.ValueListItems.Add(SearchComparisonType.IsNotEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_not_empty"))

        ' Date fields offer only the four ordering comparisons, with no equality or empty tests.
        vlDateComparison.ValueListItems.Add(SearchComparisonType.GreaterThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than") & " (>)")
        vlDateComparison.ValueListItems.Add(SearchComparisonType.GreaterThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("greater_than_or_equal_to") & " (>=)")
        vlDateComparison.ValueListItems.Add(SearchComparisonType.LessThan, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than") & " (<)")
        vlDateComparison.ValueListItems.Add(SearchComparisonType.LessThanOrEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("less_than_or_equal_to") & " (<=)")

        vlStringComparison.ValueListItems.Add(SearchComparisonType.EqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("equals") & " (=)")
        vlStringComparison.ValueListItems.Add(SearchComparisonType.NotEqualTo, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_equals") & " (!=)")
        vlStringComparison.ValueListItems.Add(SearchComparisonType.Like, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("like") & " (*)")
        vlStringComparison.ValueListItems.Add(SearchComparisonType.Contains, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("contains"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.StartsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("starts_with"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.EndsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("ends_with"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.NotContains, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_contain"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.NotStartsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_start_with"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.NotEndsWith, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("does_not_end_with"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.NotLike, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("not_like") & " (!*)")
        vlStringComparison.ValueListItems.Add(SearchComparisonType.IsEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_empty"))
        vlStringComparison.ValueListItems.Add(SearchComparisonType.IsNotEmpty, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("is_not_empty"))

        ' Item values are SearchLogicalOperator members, so a grid cell bound to this list stores
        ' the enum value on the clause's LogicalOperator property.
        vlLogicalOperators = New ValueList
        vlLogicalOperators.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
        vlLogicalOperators.ValueListItems.Add(SearchLogicalOperator.And, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("and"))
        vlLogicalOperators.ValueListItems.Add(SearchLogicalOperator.Or, Intra.Resources.Core.ResourceValuesContext.Instance.GetString("or"))

        vlLogicalOpEmpty = New ValueList
        vlLogicalOpEmpty.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
        vlLogicalOpEmpty.ValueListItems.Add(SearchLogicalOperator.None, "")

        ' Display text is the matching run of parentheses. Item 0 is empty and means no
        ' parenthesis.
        vlLeftParentheses = New ValueList
        vlLeftParentheses.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
        vlLeftParentheses.ValueListItems.Add(0, "")
        vlLeftParentheses.ValueListItems.Add(1, "(")
        vlLeftParentheses.ValueListItems.Add(2, "((")
        vlLeftParentheses.ValueListItems.Add(3, "(((")
        vlLeftParentheses.ValueListItems.Add(4, "((((")

        vlRightParentheses = New ValueList
        vlRightParentheses.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
        vlRightParentheses.ValueListItems.Add(0, "")
        vlRightParentheses.ValueListItems.Add(1, ")")
        vlRightParentheses.ValueListItems.Add(2, "))")
        vlRightParentheses.ValueListItems.Add(3, ")))")
        vlRightParentheses.ValueListItems.Add(4, "))))")

        ' InitControls must run before the grid binding because it creates vlFieldNames, which the
        ' grid's InitializeLayout assigns to the Field column.
        InitControls()
        searchClausesGrid.DataSource = _lsSearchClauses
        InitResourceStrings()
    End Sub

    ''' <summary>
    ''' Fills label, prompt and button texts from the localized resource store.
    ''' </summary>
    Private Sub InitResourceStrings()
        lblValue.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("value") & ":"
        lblOperator.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("operator") & ":"
        comparisonTypeSelector.NullText = "<" & Intra.Resources.Core.ResourceValuesContext.Instance.GetString("choose_operator") & ">"
        lblField.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("field") & ":"
        btnAddClause.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("button_add_clause")
        lblCaption.Value = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("caption_advanced_search")
    End Sub

    ''' <summary>
    ''' Builds the field table behind fieldSelector and vlFieldNames, then the "add as OR" popup.
    ''' Rows whose value is Nothing are section headings: fieldSelector_InitializeRow makes them
    ''' centered and not selectable, and vlFieldNames skips them. Row order is display order. For
    ''' example, an enabled item variable named Weight with Id 7 becomes the row ("Weight",
    ''' SearchFilterField(ItemVar, 7)) under the item-vars heading.
    ''' </summary>
    Private Sub InitControls()

        Dim fieldDataTable As New DataTable()
        fieldDataTable.Columns.Add(FIELD_DISPLAY_COL, GetType(String))
        fieldDataTable.Columns.Add(FIELD_VALUE_COL, GetType(SearchFilterField))

        ' The first row's text is the profile's asset name followed by " #".
        fieldDataTable.Rows.Add(ZenneRixData.GetProfileSettings().SpeedConsole.AssetName & " #", New SearchFilterField(SearchFilterFields.ItemId))
        ' Heading row. The Nothing value is tested for as both Nothing and DBNull when
        ' vlFieldNames is built and when rows are drawn.
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("itemvars"),
            Nothing)

        Dim lsItemVars = ZenneRixData.GetItemVars()
        For Each itemVar In lsItemVars
            ' Disabled variables are left out, so clauses on them cannot be started from the
            ' picker.
            If itemVar.Enabled Then
                fieldDataTable.Rows.Add(
                    itemVar.Name,
                    New SearchFilterField(SearchFilterFields.ItemVar, itemVar.Id))
            End If
        Next

        ' Recipient variables are fetched once but listed twice, as OwnerVar under the owner
        ' heading and as DestinationVar under the destination heading. Both rows carry the same
        ' Id, and only the Field kind and the localized suffix tell them apart.
        Dim lsRecipVars = ZenneRixData.GetRecipVars()
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner_id"),
            New SearchFilterField(SearchFilterFields.OwnerId))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner_name"),
            New SearchFilterField(SearchFilterFields.OwnerName))
        fieldDataTable.Rows.Add(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner_info"), Nothing)

        For Each lsrVar In lsRecipVars
            If lsrVar.Enabled Then
                fieldDataTable.Rows.Add(
                    lsrVar.Name & String.Format(" ({0})", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("owner")),
                    New SearchFilterField(SearchFilterFields.OwnerVar, lsrVar.Id))
            End If
        Next

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination_info"),
            Nothing)

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination_id"),
            New SearchFilterField(SearchFilterFields.DestinationId))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination_name"),
            New SearchFilterField(SearchFilterFields.DestinationName))

        For Each lsrVar In lsRecipVars
            If lsrVar.Enabled Then
                fieldDataTable.Rows.Add(
                    lsrVar.Name & String.Format(" ({0})", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("destination")),
                    New SearchFilterField(SearchFilterFields.DestinationVar, lsrVar.Id))
            End If
        Next


        Dim lsHistoryVars = ZenneRixData.GetHistoryVars()
        fieldDataTable.Rows.Add(Intra.Resources.Core.ResourceValuesContext.Instance.GetString("history_vars"), Nothing)
        For Each hisVar In lsHistoryVars
            If hisVar.Enabled Then
                fieldDataTable.Rows.Add(
                    hisVar.Name,
                    New SearchFilterField(SearchFilterFields.HistoryVar, hisVar.Id))
            End If
        Next

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("date"),
            Nothing)
        ' The heading above and this field row both show the "date" text. Only this row carries a
        ' value.
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("date"),
            New SearchFilterField(SearchFilterFields.DateCreated))
        ' Date span is shown with a "days" unit and uses the numeric editor, but it is offered the
        ' date comparison list.
        fieldDataTable.Rows.Add(
            String.Format("{0} ({1})", Intra.Resources.Core.ResourceValuesContext.Instance.GetString("date_span"), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("days")),
            New SearchFilterField(SearchFilterFields.DateSpan))

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("misc_info"),
            Nothing)

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("status"),
            New SearchFilterField(SearchFilterFields.StatusName))

        ' This display text is a literal and is not taken from the resource store.
        fieldDataTable.Rows.Add(
            "Status Category",
            New SearchFilterField(SearchFilterFields.StatusCategory))

        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("external_carrier"),
            New SearchFilterField(SearchFilterFields.CarrierName))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("current_id"),
            New SearchFilterField(SearchFilterFields.CurrentOwnerId))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("username"),
            New SearchFilterField(SearchFilterFields.Username))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("client_name"),
            New SearchFilterField(SearchFilterFields.ClientName))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("client_type"),
            New SearchFilterField(SearchFilterFields.ClientType))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("parent_id"),
            New SearchFilterField(SearchFilterFields.ParentId))
        fieldDataTable.Rows.Add(
            Intra.Resources.Core.ResourceValuesContext.Instance.GetString("manifest_id"),
            New SearchFilterField(SearchFilterFields.ManifestMasterUid))

        ' Attaches a popup to btnAddClause with one item. The item's key "AddAsOr" must match the
        ' case in UltraToolbarsManager1_ToolClick.
        Dim addClausePopupTool As New PopupMenuTool("AddClausePopup")
        UltraToolbarsManager1.Tools.Add(addClausePopupTool)
        addAsOrClauseButtonTool = New ButtonTool("AddAsOr")
        UltraToolbarsManager1.Tools.Add(addAsOrClauseButtonTool)
        addClausePopupTool.Tools.AddTool(addAsOrClauseButtonTool.Key)
        btnAddClause.PopupItem = addClausePopupTool
        addAsOrClauseButtonTool.SharedProps.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("add_as_or")

        ' Binding raises fieldSelector_InitializeLayout and fieldSelector_InitializeRow for the
        ' new rows.
        fieldSelector.DataSource = fieldDataTable

        vlFieldNames = New ValueList()
        vlFieldNames.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture

        ' Builds vlFieldNames from the same table, so the grid's Field column shows the same text
        ' the picker showed. Heading rows, whose value is Nothing or DBNull, are skipped.
        For Each inputDataRow As DataRow In fieldDataTable.Rows
            Dim fieldValue As Object = inputDataRow(FIELD_VALUE_COL)
            If fieldValue IsNot Nothing AndAlso Not Convert.IsDBNull(fieldValue) Then
                vlFieldNames.ValueListItems.Add(DirectCast(fieldValue, SearchFilterField), CStr(inputDataRow(FIELD_DISPLAY_COL)))
            End If
        Next


    End Sub

    ''' <summary>
    ''' Chooses the comparison list for a field. Fixed fields map directly. For ItemVar the
    ''' variable's value type decides: BitFlag gets the binary list, AlphaString the string list,
    ''' and Date, DateTime or Time the date list. Any other type, an Id not found in GetItemVars, or
    ''' any field not listed falls through to vlAllComparison. ItemVar fields are expected to carry
    ''' a VarId.
    ''' </summary>
    Private Function GetComparisonTypeValueList([field] As SearchFilterField) As ValueList
        Select Case [field].Field
            Case SearchFilterFields.Username, SearchFilterFields.ClientName, SearchFilterFields.TrackingNumber,
                SearchFilterFields.ParentId, SearchFilterFields.OwnerId, SearchFilterFields.OwnerName,
                SearchFilterFields.DestinationId, SearchFilterFields.DestinationName, SearchFilterFields.CurrentOwnerName,
                SearchFilterFields.CurrentOwnerId, SearchFilterFields.ItemId, SearchFilterFields.CarrierName, SearchFilterFields.ManifestMasterUid
                Return vlStringComparison
            Case SearchFilterFields.DateCreated, SearchFilterFields.DateSpan
                Return vlDateComparison
            Case SearchFilterFields.StatusName, SearchFilterFields.ClientType, SearchFilterFields.StatusCategory
                Return vlBinaryComparison
            Case SearchFilterFields.ItemVar
                ' Item variables are fetched again on each call, and the Id is checked with
                ' Contains before the indexed lookup.
                Dim lsItemVars = ZenneRixData.GetItemVars()
                If lsItemVars.Contains([field].VarId.Value) Then
                    Select Case lsItemVars.Item([field].VarId.Value).ValueType
                        Case Vars.ElvetixVarValueType.BitFlag
                            Return vlBinaryComparison
                        Case Vars.ElvetixVarValueType.AlphaString
                            Return vlStringComparison
                        Case Vars.ElvetixVarValueType.Date, Vars.ElvetixVarValueType.DateTime, Vars.ElvetixVarValueType.Time
                            Return vlDateComparison
                    End Select
                End If
            ' Returns the same list as the fall-through below. It is listed only to name these
            ' variable kinds.
            Case SearchFilterFields.HistoryVar, SearchFilterFields.OwnerVar, SearchFilterFields.DestinationVar
                Return vlAllComparison
        End Select
        Return vlAllComparison
    End Function

    ''' <summary>
    ''' Returns the cached drop-down list for a field, or builds one. StatusName, StatusCategory,
    ''' CarrierName and HistoryVar items use the text as both value and display. ClientType items
    ''' use integer enum values with icons. ItemVar items take their value from the column that fits
    ''' the variable's type and their display from DisplayText. Other fields get an empty list,
    ''' which the callers treat as "use a text editor".
    ''' </summary>
    Private Function GetValueEditorDropDownList([field] As SearchFilterField) As ValueList
        If _valueEditorValueListCache.ContainsKey([field]) Then Return _valueEditorValueListCache([field])

        Dim vl = New ValueList

        Dim itemVarId As Integer?
        Select Case [field].Field
            Case SearchFilterFields.StatusName
                Dim statusTable = ZenneRixData.GetStatuses()
                For Each statusRow As DataRow In statusTable.Rows
                    ' Add with a single argument uses the status name as the item's data value.
                    vl.ValueListItems.Add(statusRow("StatusName"))
                Next
            Case SearchFilterFields.StatusCategory
                For Each category In ZenneRixDbSchema.Tables.Status.AvailableCategories
                    vl.ValueListItems.Add(category)
                Next
            Case SearchFilterFields.CarrierName
                Dim tblCarriers = ZenneRixData.GetSortedCarrierList()
                For Each crRow As DataRowView In tblCarriers
                    vl.ValueListItems.Add(crRow.Row("CarrierName"))
                Next
            Case SearchFilterFields.ClientType
                ' Client types are stored as their Int32 enum values, so a clause's Value for this
                ' field is a number while the list shows localized text and an icon.
                vl.ValueListItems.Add(Convert.ToInt32(ZenneRixClientType.Desktop), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("desktop_client")).Appearance.Image = SharedResourceHelper.ZenneRixDesktopClient_16x16
                vl.ValueListItems.Add(Convert.ToInt32(ZenneRixClientType.Mobile), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("mobile")).Appearance.Image = SharedResourceHelper.ZenneRixMobileClient_16x16
                vl.ValueListItems.Add(Convert.ToInt32(ZenneRixClientType.Mobile_Android), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("mobile") & " (Android)").Appearance.Image = SharedResourceHelper.Android_16x16
                vl.ValueListItems.Add(Convert.ToInt32(ZenneRixClientType.Web), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("web")).Appearance.Image = SharedResourceHelper.Web_Small
                vl.ValueListItems.Add(Convert.ToInt32(ZenneRixClientType.Kiosk), Intra.Resources.Core.ResourceValuesContext.Instance.GetString("kiosk")).Appearance.Image = SharedResourceHelper.ZenneRixKioskClient_16x16
            Case SearchFilterFields.ItemVar
                itemVarId = [field].VarId
                Dim intVarId = itemVarId.Value
                ' Uses a direct indexed lookup with no Contains check first. The drop-down path is
                ' reached only for fields taken from the picker or from loaded clauses.
                Dim thisIntraVar = ZenneRixData.GetItemVars()(intVarId)
                Dim itemVarValues = ZenneRixData.GetItemVarValues(intVarId)
                For Each rowItemVarValue As DataRowView In itemVarValues
                    Dim value As Object
                    ' Picks the typed data column. For example, an Int32 variable stores
                    ' DataValue_INT, so the clause's Value is an integer, not the display text.
                    ' Time variables fall to the plain DataValue column.
                    Select Case thisIntraVar.ValueType
                        Case Vars.ElvetixVarValueType.Int32
                            value = rowItemVarValue.Row("DataValue_INT")
                        Case Vars.ElvetixVarValueType.Date,
                        Vars.ElvetixVarValueType.DateTime
                            value = rowItemVarValue.Row("DataValue_DATETIME")
                        Case Else
                            value = rowItemVarValue.Row("DataValue")
                    End Select
                    vl.ValueListItems.Add(value, Convert.ToString(rowItemVarValue.Row("DisplayText")))
                Next
            Case SearchFilterFields.HistoryVar
                itemVarId = [field].VarId
                Dim historyVarValues = ZenneRixData.GetHistoryVarValues(itemVarId.Value)
                For Each rowHistoryVariant As DataRowView In historyVarValues
                    vl.ValueListItems.Add(Convert.ToString(rowHistoryVariant.Row("HistoryVarValueName")))
                Next
            Case SearchFilterFields.Username
                ' If loading active users throws, the list stays empty. It is still cached below,
                ' so the load is not retried, and the field gets a plain text editor.
                Try
                    Dim users = ZenneRixData.GetIntraListValues(IntraValueListType.ActiveUserList, Nothing)
                    For Each user In users
                        vl.ValueListItems.Add(user.DataValue, user.DisplayText)
                    Next
                Catch ex As Exception
                    'Do nothing.
                End Try

        End Select
        ' Sorts items in ascending order, so the source order of status, carrier and other rows
        ' does not carry through.
        vl.SortStyle = ValueListSortStyle.Ascending
        ' Cached even when empty, so later calls for the same field return this same instance.
        _valueEditorValueListCache.Add([field], vl)
        Return vl
    End Function

    ''' <summary>
    ''' Chooses the kind of value editor for a field. DropDownEditor allows free text with
    ''' suggestions, as for carrier and username. DropDownListEditor limits input to listed items,
    ''' as for status, category and client type. Owner and destination name fields use the recipient
    ''' picker. Anything not listed gets a text editor.
    ''' </summary>
    Private Function GetValueEditorControlType([field] As SearchFilterField) As ValueEditorType
        Select Case [field].Field
            Case SearchFilterFields.ItemId, SearchFilterFields.ClientName, SearchFilterFields.TrackingNumber,
                SearchFilterFields.ParentId, SearchFilterFields.OwnerId, SearchFilterFields.DestinationId,
                SearchFilterFields.CurrentOwnerId
                Return ValueEditorType.TextEditor
            Case SearchFilterFields.OwnerName, SearchFilterFields.DestinationName, SearchFilterFields.CurrentOwnerName
                Return ValueEditorType.RecipientNameEditor
            Case SearchFilterFields.DateCreated
                Return ValueEditorType.DateEditor
            Case SearchFilterFields.DateSpan
                Return ValueEditorType.NumericEditor
            Case SearchFilterFields.CarrierName
                Return ValueEditorType.DropDownEditor
            Case SearchFilterFields.StatusName, SearchFilterFields.ClientType, SearchFilterFields.StatusCategory
                Return ValueEditorType.DropDownListEditor
            Case SearchFilterFields.Username, SearchFilterFields.ItemVar, SearchFilterFields.HistoryVar
                Return ValueEditorType.DropDownEditor
            Case SearchFilterFields.OwnerVar, SearchFilterFields.DestinationVar
                Return ValueEditorType.TextEditor
            Case Else
                Return ValueEditorType.TextEditor
        End Select
    End Function

    ''' <summary>
    ''' Removes all clauses, which also empties the grid through the binding, and resets the clause
    ''' editors. The value list cache is kept.
    ''' </summary>
    Public Sub Clear() Implements ISearchCriteriaControl.Clear
        _lsSearchClauses.Clear()
        ClearAddClauseEditors()
        addAsOrClauseButtonTool.SharedProps.Visible = False
    End Sub

    ''' <summary>
    ''' Setting the field to Nothing raises fieldSelector_ValueChanged, which skips the editor swap
    ''' and disables the current value editor. Only the current editor's Text is blanked, and the
    ''' editor itself stays in the layout.
    ''' </summary>
    Private Sub ClearAddClauseEditors()
        comparisonTypeSelector.Clear()
        fieldSelector.Value = Nothing
        If currentValueEditorControl IsNot Nothing Then
            currentValueEditorControl.Text = String.Empty
        End If
    End Sub

    Public ReadOnly Property SearchType As SearchType Implements ISearchCriteriaControl.SearchType
        Get
            Return Elvetix.Contracts.Data.Search.SearchType.Advanced
        End Get
    End Property

    ''' <summary>
    ''' The setter casts to AdvancedSearchCriteria, so any other SearchCriteria subtype throws
    ''' InvalidCastException, while Nothing passes through and only clears the control.
    ''' </summary>
    Public Property Criteria As SearchCriteria Implements ISearchCriteriaControl.Criteria
        Get
            Return AdvancedSearchCriteria
        End Get
        Set(value As SearchCriteria)
            AdvancedSearchCriteria = CType(value, AdvancedSearchCriteria)
        End Set
    End Property

    ''' <summary>
    ''' Each get builds a new object from the grid's clauses. Each set replaces the clauses with
    ''' copies of the given ones.
    ''' </summary>
    Public Property AdvancedSearchCriteria As AdvancedSearchCriteria
        Get
            Return BuildAdvancedSearchCriteriaObject()
        End Get
        Set(value As AdvancedSearchCriteria)
            Clear()
            If value Is Nothing Then Return

            Dim lsInputSearchClauses = value.SearchClauses
            For Each inputSearchClause In lsInputSearchClauses
                ' Copies each incoming clause so the caller's objects are not edited through the
                ' grid. DateTime values are turned to local time to match what the date editor
                ' shows, the reverse of the UTC step in BuildAdvancedSearchCriteriaObject.
                Dim searchClause As New AdvancedSearchClause(inputSearchClause)
                If TypeOf (searchClause.Value) Is DateTime Then
                    searchClause.Value = CType(searchClause.Value, DateTime).ToLocalTime()
                End If
                ' Each Add raises searchClausesGrid_InitializeRow, which sets that row's lists,
                ' styles and activation from the clause's field.
                _lsSearchClauses.Add(searchClause)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Copies the clauses into a new array in grid order, turning DateTime values to UTC. For
    ''' example, at a UTC+2 offset, a clause entered as 14:00 local time comes out as 12:00 UTC,
    ''' while the grid's own copy keeps 14:00. With no clauses the array bound is -1, which gives an
    ''' empty array.
    ''' </summary>
    Public Function BuildAdvancedSearchCriteriaObject() As AdvancedSearchCriteria
        Dim advSearchObj = New AdvancedSearchCriteria
        advSearchObj.Name = "Advanced"
        Dim lsConvertedSearchClauses(_lsSearchClauses.Count - 1) As AdvancedSearchClause

        For i = 0 To _lsSearchClauses.Count - 1
            Dim outputSearchClause = New AdvancedSearchClause(_lsSearchClauses(i))
            'Convert date to UTC time.
            If TypeOf (outputSearchClause.Value) Is DateTime Then
                outputSearchClause.Value = CType(outputSearchClause.Value, DateTime).ToUniversalTime()
            End If
            lsConvertedSearchClauses(i) = outputSearchClause
        Next

        advSearchObj.SearchClauses = lsConvertedSearchClauses
        Return advSearchObj
    End Function

#Region "FIELD SELECTION COMBO"

    ''' <summary>
    ''' Shows only the display column of the field table, without headers or cell borders, and sizes
    ''' it to the visible rows.
    ''' </summary>
    Private Sub fieldSelector_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles fieldSelector.InitializeLayout
        Dim band = e.Layout.Bands(0)

        band.ColHeadersVisible = False
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.BorderStyleCell = UIElementBorderStyle.None
        e.Layout.Override.BorderStyleRow = UIElementBorderStyle.None

        band.Columns(FIELD_DISPLAY_COL).Hidden = False
        band.Columns(FIELD_VALUE_COL).Hidden = True

        band.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows, AutoResizeColumnWidthOptions.All)
    End Sub

    ''' <summary>
    ''' Heading rows, those with DBNull in the value column, get a label look, centered text and
    ''' NoEdit, so they read as section titles in the drop-down.
    ''' </summary>
    Private Sub fieldSelector_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles fieldSelector.InitializeRow
        If Convert.IsDBNull(e.Row.GetCellValue(FIELD_VALUE_COL)) Then
            e.Row.Appearance = ZenneRixUiHelper.LabelToolAppearance.Clone()
            e.Row.Appearance.TextHAlign = HAlign.Center
            e.Row.Activation = Activation.NoEdit
        End If
    End Sub

#End Region

#Region "SEARCH CLAUSES GRID"

    Private Sub searchClausesGrid_AfterBandHiddenChanged(sender As Object, e As AfterBandHiddenChangedEventArgs) Handles searchClausesGrid.AfterBandHiddenChanged

    End Sub

    ''' <summary>
    ''' Any committed cell edit, including a change to parenthesis counts, re-evaluates balance and
    ''' toggles the warning label.
    ''' </summary>
    Private Sub searchClausesGrid_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles searchClausesGrid.AfterCellUpdate
        UpdateParenthesesBalancedNotification()
    End Sub

    ''' <summary>
    ''' Reacts only to Value cells that searchClausesGrid_InitializeRow tagged as
    ''' RecipientNameEditor. It opens the recipient selector titled with the row's field text and
    ''' writes only the chosen full name into the cell.
    ''' </summary>
    Private Sub searchClausesGrid_ClickCellButton(sender As Object, e As CellEventArgs) Handles searchClausesGrid.ClickCellButton
        If String.Equals(e.Cell.Column.Key, COL_VALUE, StringComparison.OrdinalIgnoreCase) _
            AndAlso TypeOf e.Cell.Tag Is ValueEditorType _
            AndAlso CType(e.Cell.Tag, ValueEditorType) = ValueEditorType.RecipientNameEditor Then
            Using recipSelForm As New RecipientLocationSelectorForm
                recipSelForm.StartPosition = FormStartPosition.CenterParent
                ZenneRixUiHelper.ApplyControlTheme(recipSelForm)
                recipSelForm.Text = "Select " & e.Cell.Row.Cells(COL_FIELD).Text
                If recipSelForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Dim selectedEmpId As String = recipSelForm.SelectedEmpID
                    Dim selectedFullName As String = recipSelForm.SelectedFullName
                    e.Cell.Value = selectedFullName
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Orders the columns as AND/OR, "(", Field, Operator, Value, ")" through colIndex. The Field
    ''' column is disabled, so a clause's field stays fixed after adding; its comparison list and
    ''' value editor are derived from it. The AND/OR, Operator and Value lists are set per cell in
    ''' InitializeRow.
    ''' </summary>
    Private Sub searchClausesGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles searchClausesGrid.InitializeLayout
        Dim gBandTemp As UltraGridBand = e.Layout.Bands(0)

        Dim colIndex As Integer = 0
        Dim gColumn As UltraGridColumn = Nothing

        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.BorderStyleCell = UIElementBorderStyle.None
        e.Layout.Override.RowSizing = RowSizing.Fixed

        gColumn = gBandTemp.Columns(COL_LOGICALOPERATOR)
        gColumn.Hidden = False
        gColumn.Style = ColumnStyle.DropDownList
        gColumn.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("and") & " / " & Intra.Resources.Core.ResourceValuesContext.Instance.GetString("or")
        gColumn.Header.VisiblePosition = colIndex
        gColumn.PerformAutoResize(PerformAutoSizeType.VisibleRows, True)
        colIndex += 1

        gColumn = gBandTemp.Columns(COL_LEFTPAREN)
        gColumn.Hidden = False
        gColumn.ValueList = vlLeftParentheses
        gColumn.Style = ColumnStyle.DropDownList
        gColumn.CellAppearance.TextHAlign = HAlign.Center
        gColumn.Width = 40
        gColumn.Header.VisiblePosition = colIndex
        gColumn.Header.Caption = "("
        colIndex += 1

        gColumn = gBandTemp.Columns(COL_FIELD)
        gColumn.Hidden = False
        gColumn.CellActivation = Activation.Disabled
        gColumn.CellAppearance.TextHAlign = HAlign.Center
        gColumn.ValueList = vlFieldNames
        gColumn.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("field")
        gColumn.Header.VisiblePosition = colIndex
        gColumn.Width = 150
        colIndex += 1

        gColumn = gBandTemp.Columns(COL_COMPARISONTYPE)
        gColumn.Hidden = False
        gColumn.CellAppearance.TextHAlign = HAlign.Center
        gColumn.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("operator")
        gColumn.Width = 150
        gColumn.Header.VisiblePosition = colIndex
        colIndex += 1

        gColumn = gBandTemp.Columns(COL_VALUE)
        gColumn.Hidden = False
        gColumn.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("value")
        gColumn.Width = 150
        gColumn.Header.VisiblePosition = colIndex
        colIndex += 1

        gColumn = gBandTemp.Columns(COL_RIGHTPAREN)
        gColumn.Hidden = False
        gColumn.ValueList = vlRightParentheses
        gColumn.Style = ColumnStyle.DropDownList
        gColumn.CellAppearance.TextHAlign = HAlign.Center
        gColumn.Width = 40
        gColumn.Header.VisiblePosition = colIndex
        gColumn.Header.Caption = ")"
        colIndex += 1
    End Sub

    ''' <summary>
    ''' Runs for each bound row on first show and on reinitialization. It derives the row's cell
    ''' lists, styles and activation from its clause through the same helpers the top editors use,
    ''' so grid cells offer the same comparisons and value choices as when the clause was built.
    ''' </summary>
    Private Sub searchClausesGrid_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles searchClausesGrid.InitializeRow
        Dim searchClause = CType(e.Row.ListObject, Elvetix.Contracts.Data.Search.AdvancedSearchClause)

        'Set whether the row came from an "AND" or an "OR".
        Dim logicalOperatorCell As UltraGridCell = e.Row.Cells(COL_LOGICALOPERATOR)
        ' Row 0 has no preceding clause, so its AND/OR cell shows the single empty item and cannot
        ' be edited.
        If e.Row.Index = 0 Then
            'First clause: no need to show "AND" or "OR"
            logicalOperatorCell.ValueList = vlLogicalOpEmpty
            logicalOperatorCell.Activation = Activation.NoEdit
        Else
            logicalOperatorCell.ValueList = vlLogicalOperators
            logicalOperatorCell.Activation = Activation.AllowEdit
        End If

        Dim comparisonTypeCell As UltraGridCell = e.Row.Cells(COL_COMPARISONTYPE)
        comparisonTypeCell.ValueList = GetComparisonTypeValueList(searchClause.Field)
        comparisonTypeCell.Style = ColumnStyle.DropDownList

        Dim valueCell As UltraGridCell = e.Row.Cells(COL_VALUE)
        Dim editorType As ValueEditorType = GetValueEditorControlType(searchClause.Field)
        ' Maps the editor kind to a cell style: plain edit, edit with a search button and tag for
        ' recipients, a date/time editor, or an integer editor. Drop-down kinds attach the cached
        ' value list when it has items.
        Select Case editorType
            Case ValueEditorType.TextEditor
                valueCell.Style = ColumnStyle.Edit

            Case ValueEditorType.RecipientNameEditor
                valueCell.Style = ColumnStyle.EditButton
                valueCell.ButtonAppearance.Image = SharedResourceHelper.Search_Dark_HighContrast_13x13
                valueCell.Tag = ValueEditorType.RecipientNameEditor
            Case ValueEditorType.DateEditor
                valueCell.Style = ColumnStyle.DateTime
            Case ValueEditorType.NumericEditor
                valueCell.Style = ColumnStyle.Integer
            Case ValueEditorType.DropDownEditor, ValueEditorType.DropDownListEditor
                Dim vlDrop As ValueList = GetValueEditorDropDownList(searchClause.Field)
                If vlDrop IsNot Nothing AndAlso vlDrop.ValueListItems.Count > 0 Then
                    valueCell.ValueList = vlDrop
                Else
                    valueCell.Style = ColumnStyle.Edit
                End If
                If editorType = ValueEditorType.DropDownEditor Then
                    valueCell.Style = ColumnStyle.DropDown
                ElseIf editorType = ValueEditorType.DropDownListEditor Then
                    valueCell.Style = ColumnStyle.DropDownList
                End If
        End Select
        ' IsEmpty and IsNotEmpty take no operand, so the value cell is locked for them, just as
        ' SetValueEditorControlEnabled disables the top editor.
        Select Case searchClause.ComparisonType
            Case SearchComparisonType.IsEmpty, SearchComparisonType.IsNotEmpty
                valueCell.Activation = Activation.NoEdit
            Case Else
                valueCell.Activation = Activation.AllowEdit
        End Select

        ' A newly bound row becomes the only selected row and the active row, so the clause just
        ' added is highlighted. Reinitialization leaves the selection alone.
        If Not e.ReInitialize Then
            searchClausesGrid.Selected.Rows.Clear()
            e.Row.Selected = True
            searchClausesGrid.ActiveRow = e.Row
        End If
    End Sub

#End Region

#Region "CLAUSE TEXT BOXES"

    ''' <summary>
    ''' When a real field is chosen, this sets the comparison list, takes the old value editor out
    ''' of the layout, puts the matching editor in column 2 of row valueEditorControlRowIndex, and
    ''' opens the comparison drop-down. For example, DateCreated gets the four date comparisons and
    ''' the date/time editor. A drop-down field whose cached list is empty gets the text editor
    ''' instead. If the field is cleared, only the enabled state is updated.
    ''' </summary>
    Private Sub fieldSelector_ValueChanged(sender As Object, e As EventArgs) Handles fieldSelector.ValueChanged
        If Not Convert.IsDBNull(fieldSelector.Value) AndAlso Not (fieldSelector.Value Is Nothing) Then
            Dim fldChanged As SearchFilterField = fieldSelector.Value
            comparisonTypeSelector.ValueList = GetComparisonTypeValueList(fldChanged)

            If currentValueEditorControl IsNot Nothing Then
                layoutClauseEditor.Controls.Remove(currentValueEditorControl)
            End If
            Dim editorType As ValueEditorType = GetValueEditorControlType(fldChanged)
            Select Case editorType
                Case ValueEditorType.TextEditor
                    currentValueEditorControl = textValueEditor
                Case ValueEditorType.DateEditor
                    currentValueEditorControl = dateTimeValueEditor
                Case ValueEditorType.NumericEditor
                    currentValueEditorControl = numericValueEditor
                Case ValueEditorType.RecipientNameEditor
                    currentValueEditorControl = recipientSelectionValueEditor
                Case ValueEditorType.DropDownEditor, ValueEditorType.DropDownListEditor
                    Dim vlDrop As ValueList = GetValueEditorDropDownList(fldChanged)
                    If vlDrop IsNot Nothing AndAlso vlDrop.ValueListItems.Count > 0 Then
                        currentValueEditorControl = dropDownValueEditor
                        dropDownValueEditor.ValueList = vlDrop
                    Else
                        currentValueEditorControl = textValueEditor
                    End If
                    If editorType = ValueEditorType.DropDownEditor Then
                        dropDownValueEditor.DropDownStyle = DropDownStyle.DropDown
                    ElseIf editorType = ValueEditorType.DropDownListEditor Then
                        dropDownValueEditor.DropDownStyle = DropDownStyle.DropDownList
                    End If
            End Select
            ' The editor's accessible name is the field's display text plus the localized word for
            ' "value".
            layoutClauseEditor.Controls.Add(currentValueEditorControl, 2, valueEditorControlRowIndex)
            currentValueEditorControl.AccessibleName = fieldSelector.Text & " " & Intra.Resources.Core.ResourceValuesContext.Instance.GetString("value")
            ' Opens the operator list right away so the next step follows on from picking a field.
            comparisonTypeSelector.DropDown()
        End If
        SetValueEditorControlEnabled()
    End Sub

    ''' <summary>
    ''' Disables the value editor when no field is chosen or the comparison is IsEmpty or
    ''' IsNotEmpty. Otherwise it enables the editor, including while no comparison has been picked
    ''' yet.
    ''' </summary>
    Private Sub SetValueEditorControlEnabled()
        If currentValueEditorControl IsNot Nothing Then
            If Convert.IsDBNull(fieldSelector.Value) OrElse fieldSelector.Value Is Nothing Then
                currentValueEditorControl.Enabled = False
            Else
                If comparisonTypeSelector.Value IsNot Nothing Then
                    Dim compType As SearchComparisonType = DirectCast(comparisonTypeSelector.Value, SearchComparisonType)
                    If compType = SearchComparisonType.IsEmpty OrElse compType = SearchComparisonType.IsNotEmpty Then
                        currentValueEditorControl.Enabled = False
                        Return
                    End If
                End If
                currentValueEditorControl.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the enabled state is updated and focus moves to the value editor, a date editor or a
    ''' list-only combo opens its drop-down at once. A free-text combo and the text editors are left
    ''' closed.
    ''' </summary>
    Private Sub comparisonTypeSelector_ValueChanged(sender As Object, e As EventArgs) Handles comparisonTypeSelector.ValueChanged
        SetValueEditorControlEnabled()

        If currentValueEditorControl IsNot Nothing Then
            currentValueEditorControl.Focus()
        End If

        If Not Convert.IsDBNull(comparisonTypeSelector.Value) AndAlso Not (comparisonTypeSelector.Value Is Nothing) Then
            Dim compType As SearchComparisonType = comparisonTypeSelector.Value
            If currentValueEditorControl IsNot Nothing Then
                If TypeOf (currentValueEditorControl) Is UltraDateTimeEditor Then
                    CType(currentValueEditorControl, UltraDateTimeEditor).DropDown()
                ElseIf TypeOf (currentValueEditorControl) Is UltraComboEditor Then
                    Dim combo As UltraComboEditor = CType(currentValueEditorControl, UltraComboEditor)
                    If combo.DropDownStyle = DropDownStyle.DropDownList Then
                        combo.DropDown()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Checks in order that a field is chosen, then a comparison, then an operand. At the first
    ''' failure it shows an error and moves focus or opens a drop-down. The operand check covers
    ''' only enabled text-type editors (text and recipient) and combos with empty text. Date and
    ''' numeric editors are not checked here.
    ''' </summary>
    Private Function ValidateControls() As Boolean
        If fieldSelector.Value Is Nothing OrElse Convert.IsDBNull(fieldSelector.Value) Then
            MessageBox.Show("You must first select a field.", "Cannot Add Clause", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fieldSelector.PerformAction(UltraComboAction.Dropdown)
            Return False
        ElseIf comparisonTypeSelector.Value Is Nothing OrElse Convert.IsDBNull(comparisonTypeSelector.Value) Then
            MessageBox.Show("You must select a comparison type.", "Cannot Add Clause", MessageBoxButtons.OK, MessageBoxIcon.Error)
            comparisonTypeSelector.DropDown()
            Return False
        Else
            If TypeOf currentValueEditorControl Is UltraTextEditor Then
                If currentValueEditorControl.Enabled AndAlso String.IsNullOrEmpty(currentValueEditorControl.Text) Then
                    MessageBox.Show("You must set a valid operand.", "Cannot Add Clause", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    currentValueEditorControl.Focus()
                    Return False
                End If
            ElseIf TypeOf currentValueEditorControl Is UltraComboEditor Then
                Dim combo As UltraComboEditor = CType(currentValueEditorControl, UltraComboEditor)
                If combo.Enabled AndAlso String.IsNullOrEmpty(combo.Text) Then
                    MessageBox.Show("You must set a valid operand.", "Cannot Add Clause", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    combo.Focus()
                    If combo.DropDownStyle = DropDownStyle.DropDownList Then
                        combo.DropDown()
                    End If
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The main button adds an AND clause. The OR variant comes from the popup item handled in
    ''' UltraToolbarsManager1_ToolClick.
    ''' </summary>
    Private Sub btnAddClause_Click(sender As Object, e As EventArgs) Handles btnAddClause.Click
        AddClause(SearchLogicalOperator.And)
    End Sub

    Private Sub ValueEditor_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            AddClause(SearchLogicalOperator.And)
        End If
    End Sub

    ''' <summary>
    ''' The button's Tag chooses the action. Search opens the recipient selector, then puts the full
    ''' name in the text and the employee id in the Tag. AddClause reads only the text, so the
    ''' clause's Value is the name.
    ''' </summary>
    Private Sub recipientSelectionValueEditor_EditorButtonClick(sender As Object, e As EditorButtonEventArgs)
        Dim button As EditorButtonBase = e.Button
        Dim textBox As UltraTextEditor = sender
        Dim buttonMode As SearchButtonMode = button.Tag

        Select Case buttonMode
            Case SearchButtonMode.Search
                Using recipSelForm As New RecipientLocationSelectorForm
                    recipSelForm.StartPosition = FormStartPosition.CenterParent
                    ZenneRixUiHelper.ApplyControlTheme(recipSelForm)
                    recipSelForm.Text = "Select" & " " & textBox.NullText
                    If recipSelForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        Dim selectedEmpId As String = recipSelForm.SelectedEmpID
                        Dim selectedFullName As String = recipSelForm.SelectedFullName
                        textBox.Text = selectedFullName
                        textBox.Tag = selectedEmpId
                    End If
                End Using
            Case SearchButtonMode.Clear
                textBox.Clear()
        End Select
    End Sub

    ''' <summary>
    ''' Returns Nothing when validation fails, and callers ignore the result. The value is read
    ''' according to the current editor: a DateTime from the date editor, an Int32 from the numeric
    ''' editor, the selected data value from the combo (for example the integer of a client type),
    ''' or plain Text otherwise.
    ''' </summary>
    Private Function AddClause(logicalOperator As SearchLogicalOperator) As AdvancedSearchClause
        If Not (ValidateControls()) Then Return Nothing
        Dim searchClause As New AdvancedSearchClause
        searchClause.Field = fieldSelector.Value
        searchClause.ComparisonType = CType(comparisonTypeSelector.Value, SearchComparisonType)
        If (currentValueEditorControl Is dateTimeValueEditor) Then
            searchClause.Value = dateTimeValueEditor.DateTime
        ElseIf (currentValueEditorControl Is numericValueEditor) Then
            searchClause.Value = Convert.ToInt32(numericValueEditor.Value)
        ElseIf (currentValueEditorControl Is dropDownValueEditor) Then
            searchClause.Value = dropDownValueEditor.Value
        Else
            searchClause.Value = currentValueEditorControl.Text
        End If

        ' The operator is set only when earlier clauses exist, so the first clause keeps its
        ' default whether it was added as AND or as OR. InitializeRow shows that first row with
        ' the empty list.
        If _lsSearchClauses.Count > 0 Then
            searchClause.LogicalOperator = logicalOperator
        End If
        _lsSearchClauses.Add(searchClause)
        ' Clears the top editors so the next clause starts fresh. Then the OR item is shown,
        ' because at least one clause now exists.
        ClearAddClauseEditors()
        addAsOrClauseButtonTool.SharedProps.Visible = _lsSearchClauses.Count > 0

        Return searchClause
    End Function

    ''' <summary>
    ''' Sums left counts minus right counts over all clauses and calls the result balanced when it
    ''' is zero. For example, clause 1 with 2 left, clause 2 with 1 right and clause 3 with 1 right
    ''' gives 2 - 1 - 1 = 0. Only the total matters, not where each parenthesis sits.
    ''' </summary>
    Private Function AreParenthesesBalanced() As Boolean
        If _lsSearchClauses.Count <= 0 Then Return True

        Dim parenthesesBalance = 0
        For Each clause As Elvetix.Contracts.Data.Search.AdvancedSearchClause In _lsSearchClauses
            parenthesesBalance += clause.LeftParentheses
            parenthesesBalance -= clause.RightParentheses
        Next
        Return parenthesesBalance = 0
    End Function

    ''' <summary>
    ''' Shows the warning label while the counts do not cancel out, and hides it otherwise.
    ''' </summary>
    Private Sub UpdateParenthesesBalancedNotification()
        lblParenthesesUnbalanced.Visible = Not AreParenthesesBalanced()
    End Sub

    Private Sub UltraValidator1_ValidationError(sender As Object, e As Misc.ValidationErrorEventArgs)

    End Sub

    ''' <summary>
    ''' Handles the popup item created in InitControls by key and adds the clause with OR.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "AddAsOr"
                AddClause(SearchLogicalOperator.Or)
        End Select
    End Sub

    ''' <summary>
    ''' A search needs at least one clause and balanced parentheses, checked in that order. The
    ''' message is shown only when bShowMessage is True, and either failure returns False.
    ''' </summary>
    Public Function IsValidSearch(bShowMessage As Boolean) As Boolean Implements ISearchCriteriaControl.IsValidSearch
        If _lsSearchClauses.Count <= 0 Then
            If bShowMessage Then Core.MessageBoxHelper.ShowInvalidSearchMessage("No clauses are in the Advanced Search")
            Return False
        End If
        If Not AreParenthesesBalanced() Then
            If bShowMessage Then Core.MessageBoxHelper.ShowInvalidSearchMessage("Your parentheses are not properly balanced.")
            Return False
        End If
        Return True
    End Function

    Public Sub OnShow() Implements ISearchCriteriaControl.OnShow

    End Sub
End Class
