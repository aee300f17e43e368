' A search row for one variable: a name label, a combo of comparison operators and a value combo
' that can offer a list of known values. A shared table, built once, maps each variable value type
' to its operator list. Setting VarName picks the list for the variable's value type and resets
' the row through Clear. Choosing IsEmpty or IsNotEmpty disables the value box, since those
' operators need no value, and HasSearchValue counts them as complete searches.
Imports Elvetix.Core.Vars
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Resources.Core

Public Class ElvetixVarSearchControl

    ''' <summary>
    ''' Keyed by value type. Several keys point at the same ValueList object, and the table is
    ''' Shared, so every instance of the control uses these same lists.
    ''' </summary>
    Private Shared _hshComparisonTypeValueLists As Dictionary(Of ElvetixVarValueType, Infragistics.Win.ValueList) = Nothing

    ''' <summary>
    ''' Runs once, before the class is first used. Str and IdStr get the text operators: equality,
    ''' patterns and substring tests. Num, Fd, Cy, Id, Ck and Ref get equality and ordering
    ''' operators. Both lists end with IsEmpty and IsNotEmpty. Labels are resource strings, some
    ''' with a symbol such as " (&gt;=)" appended.
    ''' </summary>
    Shared Sub New()
        _hshComparisonTypeValueLists = New Dictionary(Of ElvetixVarValueType, Infragistics.Win.ValueList)()

        Dim l As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()
        l.ValueListItems.Add(SearchComparisonType.Equals, ResourceValuesContext.Instance().GetString("equals") & " (=)")
        l.ValueListItems.Add(SearchComparisonType.NotEquals, ResourceValuesContext.Instance().GetString("not_equals") & " (!=)")
        l.ValueListItems.Add(SearchComparisonType.Like, ResourceValuesContext.Instance().GetString("like") & " (*)")
        l.ValueListItems.Add(SearchComparisonType.Contains, ResourceValuesContext.Instance().GetString("contains"))
        l.ValueListItems.Add(SearchComparisonType.StartsWith, ResourceValuesContext.Instance().GetString("starts_with"))
        l.ValueListItems.Add(SearchComparisonType.EndsWith, ResourceValuesContext.Instance().GetString("ends_with"))
        l.ValueListItems.Add(SearchComparisonType.DoesNotContain, ResourceValuesContext.Instance().GetString("does_not_contain"))
        l.ValueListItems.Add(SearchComparisonType.DoesNotStartWith, ResourceValuesContext.Instance().GetString("does_not_start_with"))
        l.ValueListItems.Add(SearchComparisonType.DoesNotEndWith, ResourceValuesContext.Instance().GetString("does_not_end_with"))
        l.ValueListItems.Add(SearchComparisonType.NotLike, ResourceValuesContext.Instance().GetString("not_like") & " (!*)")
        l.ValueListItems.Add(SearchComparisonType.IsEmpty, ResourceValuesContext.Instance().GetString("is_empty"))
        l.ValueListItems.Add(SearchComparisonType.IsNotEmpty, ResourceValuesContext.Instance().GetString("is_not_empty"))

        ' One list object is stored under two keys, so a change to it shows for both types.
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Str, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.IdStr, l)

        l = New Infragistics.Win.ValueList()
        l.ValueListItems.Add(SearchComparisonType.Equals, ResourceValuesContext.Instance().GetString("equals") & " (=)")
        l.ValueListItems.Add(SearchComparisonType.NotEquals, ResourceValuesContext.Instance().GetString("not_equals") & " (!=)")
        l.ValueListItems.Add(SearchComparisonType.GreaterThan, ResourceValuesContext.Instance().GetString("greater_than") & " (>)")
        l.ValueListItems.Add(SearchComparisonType.GreaterThanOrEqualTo, ResourceValuesContext.Instance().GetString("greater_than_or_equal_to") & " (>=)")
        l.ValueListItems.Add(SearchComparisonType.LessThan, ResourceValuesContext.Instance().GetString("less_than") & " (<)")
        l.ValueListItems.Add(SearchComparisonType.LessThanOrEqualTo, ResourceValuesContext.Instance().GetString("less_than_or_equal_to") & " (<=)")

        l.ValueListItems.Add(SearchComparisonType.IsEmpty, ResourceValuesContext.Instance().GetString("is_empty"))
        l.ValueListItems.Add(SearchComparisonType.IsNotEmpty, ResourceValuesContext.Instance().GetString("is_not_empty"))

        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Num, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Fd, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Cy, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Id, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Ck, l)
        _hshComparisonTypeValueLists.Add(ElvetixVarValueType.Ref, l)
    End Sub

    Public Sub New()
        InitializeComponent()
        cboComparisonType.AccessibleName = "Comparison Operator"
        ' The drop-down button stays hidden until VarValues supplies a non-empty view.
        cboVarValue.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
    End Sub

    ''' <summary>
    ''' Any value type missing from the table falls back to the text list instead of throwing
    ''' KeyNotFoundException.
    ''' </summary>
    Private Function GetComparisonTypeValueList(valueType As ElvetixVarValueType) As Infragistics.Win.ValueList
        If _hshComparisonTypeValueLists.ContainsKey(valueType) Then
            Return _hshComparisonTypeValueLists.Item(valueType)
        Else
            Return _hshComparisonTypeValueLists.Item(ElvetixVarValueType.Str)
        End If
    End Function

    Private _VarId As Integer
    Public Property VarId() As Integer
        Get
            Return _VarId
        End Get
        Set(ByVal value As Integer)
            _VarId = value
        End Set
    End Property

    Private _var As ElvetixVarDescription
    Public Property VarName As ElvetixVarDescription
        Get
            Return _var
        End Get
        Set(ByVal value As ElvetixVarDescription)
            ' Nothing is rejected before any field or control changes, so the previous variable
            ' stays in effect.
            If value Is Nothing Then
                Throw New ArgumentNullException(NameOf(value))
            End If
            _var = value
            lblVarName.Text = _var.Name & ": "
            cboVarValue.AccessibleName = _var.Name
            ' The list is assigned before Clear so that Clear's Equals selection lands in the new
            ' list. Equals is in both lists.
            cboComparisonType.ValueList = GetComparisonTypeValueList(_var.ValueType)
            Clear()
        End Set
    End Property

    Public ReadOnly Property HasSearchValue() As Boolean
        Get
            ' Example: Equals with empty text gives False; IsEmpty with empty text gives True;
            ' Equals with "5" gives True.
            Return (ComparisonType = SearchComparisonType.IsEmpty OrElse ComparisonType = SearchComparisonType.IsNotEmpty OrElse Not String.IsNullOrEmpty(Value))
        End Get
    End Property

    Public Property ComparisonType() As SearchComparisonType
        Get
            ' DirectCast throws if the combo holds a value of another type.
            Return DirectCast(cboComparisonType.Value, SearchComparisonType)
        End Get
        Set(ByVal value As SearchComparisonType)
            cboComparisonType.Value = value
        End Set
    End Property
    Public Property VarValues() As DataView
        Get
            Return CType(cboVarValue.DataSource, DataView)
        End Get
        Set(ByVal value As DataView)
            cboVarValue.DataSource = value
            ' A null or empty view hides the button, so the combo acts as a plain text box.
            If value Is Nothing OrElse value.Count <= 0 Then
                cboVarValue.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
            Else
                cboVarValue.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
            End If
        End Set
    End Property
    Public Property VarValuesDisplayMember() As String
        Get
            Return cboVarValue.DisplayMember
        End Get
        Set(ByVal value As String)
            ' Display and value member both point to the same column, so the shown text is the
            ' stored value. Set VarValuesValueMember afterwards to separate them.
            cboVarValue.DisplayMember = value
            cboVarValue.ValueMember = value
        End Set
    End Property
    Public Property VarValuesValueMember() As String
        Get
            Return cboVarValue.ValueMember
        End Get
        Set(ByVal value As String)
            cboVarValue.ValueMember = value
        End Set
    End Property
    Public Property Value() As String
        Get
            ' Returns the typed or displayed text, not the selected item's ValueMember.
            Return cboVarValue.Text
        End Get
        Set(ByVal value As String)
            cboVarValue.Text = value
        End Set
    End Property

    Private Sub cboComparisonType_ValueChanged(sender As Object, e As EventArgs) Handles cboComparisonType.ValueChanged
        ' The combo can hold Nothing, for example while no item is selected. Without this check
        ' the DirectCast below would run on it.
        If cboComparisonType.Value Is Nothing Then
            Exit Sub
        End If

        Dim cmp As SearchComparisonType = DirectCast(cboComparisonType.Value, SearchComparisonType)

        Select Case cmp
            ' These operators ignore any value, so the box is locked while its text is kept.
            Case SearchComparisonType.IsEmpty, SearchComparisonType.IsNotEmpty
                cboVarValue.Enabled = False
            Case Else
                cboVarValue.Enabled = True
                ' Focus moves to the value box whenever an operator that needs a value is chosen.
                cboVarValue.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Empties the value text, then selects Equals. If the operator was IsEmpty or IsNotEmpty, this
    ''' raises ValueChanged and re-enables the value box.
    ''' </summary>
    Public Sub Clear()
        cboVarValue.Clear()
        cboComparisonType.Value = SearchComparisonType.Equals
    End Sub
End Class
