' A Windows Forms user control lets the user pick one of three date filters: no date filter, an
' absolute from/to range, or a relative "within the last N units" span. The chosen filter is
' exposed as a SearchDateRangeBase. One shared CheckedChanged handler reacts to the three radio
' buttons and shows or hides the two input panels. The DateRange property reads and writes the
' pickers, the unit combo and the amount editor, and Clear resets everything to "none" with
' today's bounds. The to-picker's minimum is kept one second after the from date, and
' ValidateChildren and IsValid check the relative amount and the range ordering.
Imports Infragistics.Win.Misc
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Core.Win.UI
Imports Intra.Resources.Core

Public Class DateRangeControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DateWithinButton.AccessibleName = "Date Within Last"
        DateRangeButton.AccessibleName = "Date Range"
        neWithinAmount.AccessibleName = "Date Within Value"
        WithinDateComboBox.AccessibleName = "Date Within Value Type"
        FromDateTimePicker.AccessibleName = "From DateTime"
        ToDateTimePicker.AccessibleName = "To DateTime"

        ' The combo items use TimeSpanDatePart members as their data values, so the DateRange
        ' getter can cast Value straight back to the enum; only the display texts come from
        ' resources.
        WithinDateComboBox.Items.Add(TimeSpanDatePart.Second, ResourceValuesContext.Instance.GetString("seconds"))
        WithinDateComboBox.Items.Add(TimeSpanDatePart.Minute, ResourceValuesContext.Instance.GetString("minutes"))
        WithinDateComboBox.Items.Add(TimeSpanDatePart.Hour, ResourceValuesContext.Instance.GetString("hours"))
        WithinDateComboBox.Items.Add(TimeSpanDatePart.Day, ResourceValuesContext.Instance.GetString("days"))
        WithinDateComboBox.Items.Add(TimeSpanDatePart.Week, ResourceValuesContext.Instance.GetString("weeks"))

        UltraValidator1.ErrorAppearance = ZenneRixUiHelper.TextBoxErrorAppearance
        UltraValidator1.GetValidationSettings(neWithinAmount).EmptyValueCriteria = CType(3, EmptyValueCriteria)

        ' Clear sets the combo to Day, so the unit items must already be added above it.
        Clear()
        InitResourceStrings()
    End Sub

    Private Sub InitResourceStrings()
        DateRangeButton.Text = ResourceValuesContext.Instance.GetString("date_range") + ":"
        NoDateRadioButton.Text = ResourceValuesContext.Instance.GetString("none") + ":"
        DateWithinButton.Text = ResourceValuesContext.Instance.GetString("within_the_last") + ":"
        ToDateLabel.Text = ResourceValuesContext.Instance.GetString("to") + ":"
        FromDateLabel.Text = ResourceValuesContext.Instance.GetString("from") + ":"
        FromDateTimePicker.NullText = $"<{ResourceValuesContext.Instance.GetString("select_from_date")}>"
        ToDateTimePicker.NullText = $"<{ResourceValuesContext.Instance.GetString("select_to_date")}>"
    End Sub

    Public Overrides Function ValidateChildren() As Boolean
        ' The validator only applies in relative mode, and the amount editor is the only control
        ' configured with it here; the ordering of an absolute range is checked by IsValid
        ' instead.
        If (DateWithinButton.Checked) Then
            Return UltraValidator1.Validate().IsValid
        End If

        Return True
    End Function

    Private Sub DateRangeType_CheckedChanged(sender As Object, e As EventArgs) Handles DateRangeButton.CheckedChanged, NoDateRadioButton.CheckedChanged, DateWithinButton.CheckedChanged
        Dim senderButton As RadioButton = CType(sender, RadioButton)
        ' The handler runs both for the button being unchecked and for the one being checked, and
        ' each branch acts only when its button is checked, so each switch lays out the panels
        ' once.
        If (ReferenceEquals(senderButton, NoDateRadioButton)) Then
            If (senderButton.Checked) Then
                pnlDateRange.Visible = False
                pnlWithinLast.Visible = False
            End If
        ElseIf (ReferenceEquals(senderButton, DateWithinButton)) Then
            If (senderButton.Checked) Then
                pnlDateRange.Visible = False
                ' This centres the panel vertically: with Height 60 and a panel height of 24, Top
                ' becomes 18, and integer division keeps the value whole.
                pnlWithinLast.Top = (Height - pnlWithinLast.Height) \ 2
                pnlWithinLast.Visible = True
                neWithinAmount.Focus()
            End If
        Else
            If (ReferenceEquals(senderButton, DateRangeButton) AndAlso senderButton.Checked) Then
                pnlWithinLast.Visible = False
                pnlDateRange.Top = (Height - pnlDateRange.Height) \ 2
                pnlDateRange.Visible = True
                ToDateTimePicker.Focus()
            End If
        End If
    End Sub

    Public Sub Clear()
        NoDateRadioButton.Checked = True
        FromDateTimePicker.DateTime = Date.Today
        ' The default end is the last second of today, for example 00:00:00 plus one day minus one
        ' second gives 23:59:59.
        ToDateTimePicker.DateTime = Date.Today.AddDays(1).AddSeconds(-1)
        neWithinAmount.Value = Nothing
        WithinDateComboBox.Value = TimeSpanDatePart.Day
        UpdateDateRangeMinimumValues()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DateRange As SearchDateRangeBase
        Get
            If (NoDateRadioButton.Checked) Then
                Return Nothing
            End If

            If (DateRangeButton.Checked) Then
                Return New SearchDateRange(FromDateTimePicker.DateTime, ToDateTimePicker.DateTime)
            End If

            If (DateWithinButton.Checked) Then
                ' A DBNull amount is read as 0, which IsValid then reports as invalid.
                Return New TimespanRange(CType(WithinDateComboBox.Value, TimeSpanDatePart), If(Convert.IsDBNull(neWithinAmount.Value), 0, Convert.ToInt32(neWithinAmount.Value)))
            End If

            Return Nothing
        End Get
        Set(value As SearchDateRangeBase)
            If (value Is Nothing) Then
                Clear()
                Return
            End If

            ' SearchDateRange is tested before TimespanRange, and any other subtype leaves the
            ' control as it was. Checking the radio button first lets the handler show the
            ' matching panel before its values are filled in.
            Dim startEndRange As SearchDateRange = TryCast(value, SearchDateRange)
            If startEndRange IsNot Nothing Then
                DateRangeButton.Checked = True
                FromDateTimePicker.DateTime = startEndRange.StartDate
                ToDateTimePicker.DateTime = startEndRange.EndDate
                Return
            End If

            Dim range As TimespanRange = TryCast(value, TimespanRange)
            If (range IsNot Nothing) Then
                DateWithinButton.Checked = True
                neWithinAmount.Value = range.DateSpan
                WithinDateComboBox.Value = range.DatePart
            End If
        End Set
    End Property

    ''' <summary>
    ''' Focus returns to the amount editor after the unit changes.
    ''' </summary>
    Private Sub WithinDateComboBox_ValueChanged(sender As Object, e As EventArgs) Handles WithinDateComboBox.ValueChanged
        neWithinAmount.Focus()
    End Sub

    Private Sub UpdateDateRangeMinimumValues()
        ' This keeps the end at least one second after the start: a from date of 10:00:00 forces
        ' the to date up to at least 10:00:01. The value is moved before MinDate is raised, so the
        ' picker never holds a value below its new minimum.
        Dim fromDate As Date = FromDateTimePicker.DateTime.AddSeconds(1)
        If (ToDateTimePicker.DateTime < fromDate) Then
            ToDateTimePicker.DateTime = fromDate
        End If

        ToDateTimePicker.MinDate = fromDate
    End Sub

    Private Sub FromDateTimePicker_ValueChanged(sender As Object, e As EventArgs) Handles FromDateTimePicker.ValueChanged
        UpdateDateRangeMinimumValues()
    End Sub

    Public Function IsValid() As Boolean
        ' The check reads through the DateRange getter, so it follows whichever mode is currently
        ' checked, and "none" counts as valid.
        Dim searchDateRange As SearchDateRangeBase = DateRange
        If (searchDateRange Is Nothing) Then
            Return True
        End If

        Dim startEndRange As SearchDateRange = TryCast(searchDateRange, SearchDateRange)
        If (startEndRange IsNot Nothing) Then
            Return startEndRange.StartDate <= startEndRange.EndDate
        End If

        Dim range As TimespanRange = TryCast(searchDateRange, TimespanRange)
        ' A relative span must be positive, so a zero or negative amount fails.
        If (range IsNot Nothing AndAlso range.DateSpan <= 0) Then
            Return False
        End If

        Return True
    End Function
End Class
