/*
 * Lets the user build a monthly schedule: a set of months plus either chosen days of the month or
 * chosen weeks combined with weekdays. The constructor turns four combo editors into drop-down
 * checklists and fills them with schedule enum values, and the two radio buttons pick which of the
 * two day-selection modes is active. The Schedule getter combines the checked items into a new
 * MonthlySchedule whose Parameters object matches the active mode, and the setter does the
 * reverse, checking items and the radio button from an existing schedule. Call ValidateInput
 * before reading Schedule, since the getter does not check for empty selections.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Elvetix.Core.Scheduler;
using Elvetix.Core.Win.UI.Scheduler;
using Infragistics.Win;

namespace Elvetix.Core.Win.UI.Scheduler
{
    [ScheduleControlAttribute(Name = "Monthly", ScheduleType = ScheduleType.Monthly)]
    public partial class MonthyScheduleControl : UserControl, IScheduleTypeControl
    {
        public MonthyScheduleControl() 
        {
            InitializeComponent();

            //Setup individual month combo box (multiple check box with drop down.)
            cboMonths.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox;
            cboMonths.CheckedListSettings.ListSeparator = ", ";
            // The editor's value comes from the checked items. The getter and setter therefore
            // work through CheckedItems and each item's CheckState rather than a single selected
            // value, and the displayed text joins the checked item names with the separator, for
            // example "January, March".
            cboMonths.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;
            // With the check area set to the whole item, clicking anywhere on a row toggles its
            // check box. DropDownList stops the user typing free text.
            cboMonths.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item;
            cboMonths.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;

            //Setup week of month combo.
            cboOnWeek.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox;
            cboOnWeek.CheckedListSettings.ListSeparator = ", ";
            cboOnWeek.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item;
            cboOnWeek.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            // Same checklist setup as the months combo, so several weeks can be checked at once.
            cboOnWeek.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;

            //Setup days of week combo.
            cboOnDays.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox;
            cboOnDays.CheckedListSettings.ListSeparator = ", ";
            cboOnDays.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item;
            cboOnDays.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            // Same checklist setup, so several weekdays can be checked at once.
            cboOnDays.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;

            //Setup day of month combo.
            cboDaysOfMonth.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox;
            cboDaysOfMonth.CheckedListSettings.ListSeparator = ", ";
            cboDaysOfMonth.CheckedListSettings.ItemCheckArea = Infragistics.Win.ItemCheckArea.Item;
            cboDaysOfMonth.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            // Same checklist setup, so several days of the month can be checked at once.
            cboDaysOfMonth.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;

            //Setup combo box data source values and items.
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.January, "January");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.February, "February");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.March, "March");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.April, "April");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.May, "May");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.June, "June");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.July, "July");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.August, "August");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.September, "September");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.October, "October");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.November, "November");
            cboMonths.ValueList.ValueListItems.Add(MonthsOfYear.December, "December");

            // WeeksOfMonth values are also combined as flags. "Last" is a separate member from
            // "Fourth", so both can be checked together.
            cboOnWeek.ValueList.ValueListItems.Add(WeeksOfMonth.First, "First");
            cboOnWeek.ValueList.ValueListItems.Add(WeeksOfMonth.Second, "Second");
            cboOnWeek.ValueList.ValueListItems.Add(WeeksOfMonth.Third, "Third");
            cboOnWeek.ValueList.ValueListItems.Add(WeeksOfMonth.Fourth, "Fourth");
            cboOnWeek.ValueList.ValueListItems.Add(WeeksOfMonth.Last, "Last");

            // DaysOfWeek values are ORed onto DaysOfWeek.Unspecified in the getter, so each
            // weekday needs its own flag bits.
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Sunday, "Sunday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Monday, "Monday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Tuesday, "Tuesday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Wednesday, "Wednesday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Thursday, "Thursday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Friday, "Friday");
            cboOnDays.ValueList.ValueListItems.Add(DaysOfWeek.Saturday, "Saturday");

            // Adds items 1 through 31 with boxed int data values, so months shorter than 31 days
            // can still have 29 to 31 checked here.
            for (int i = 1; i <= 31; ++i)
            {
                cboDaysOfMonth.ValueList.ValueListItems.Add(i, i.ToString());
            }
            // LASTDAY sits in the same list as the numbered days. The getter and setter unbox
            // every DataValue in this combo with (int), so this value has to be stored as an int
            // for those casts to succeed.
            cboDaysOfMonth.ValueList.ValueListItems.Add(MonthlySchedule.ScheduleByDaysOfMonthParameters.LASTDAY, "Last");

            // Starts in day-of-month mode. UpdateControlState then enables only cboDaysOfMonth and
            // disables the week and weekday combos.
            rbDays.Checked = true;
            UpdateControlState();
        }

        #region IScheduleTypeControl Members

        //Validation implementation.
        public bool ValidateInput(bool bShowMessage)
        {
            // Checks in a fixed order: months first, then the fields of the active mode. The
            // method returns at the first failure, so only one message is shown and only one combo
            // is focused and dropped down.
            bool bValid = false;

            foreach (ValueListItem valueListItem in cboMonths.CheckedItems)
            {
                // Items in CheckedItems are still tested for a Checked state, so at least one
                // month must truly be checked for validation to pass.
                if (valueListItem.CheckState == CheckState.Checked)
                {
                    bValid = true;
                    break;
                }
            }

            if (!bValid)
            {
                if (bShowMessage)
                {
                    System.Windows.Forms.MessageBox.Show("You must select at least one month.",
                        "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    cboMonths.Focus();
                    cboMonths.DropDown();
                }
                return false;
            }

            // Day-of-month mode needs at least one entry checked, and "Last" counts as an entry.
            if (rbDays.Checked)
            {
                if (cboDaysOfMonth.CheckedItems.Count <= 0)
                {
                    if (bShowMessage)
                    {
                        System.Windows.Forms.MessageBox.Show("You must select a least one day of the month.",
                            "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        cboDaysOfMonth.Focus();
                        cboDaysOfMonth.DropDown();
                    }
                    return false;
                }
            }
            else if (rbOn.Checked)
            {
                // Week mode needs both a week and a weekday. A check in only one of the two combos
                // fails.
                if (cboOnWeek.CheckedItems.Count <= 0)
                {
                    if (bShowMessage)
                    {
                        System.Windows.Forms.MessageBox.Show("You must select at least one week.",
                            "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        cboOnWeek.Focus();
                        cboOnWeek.DropDown();
                    }
                    return false;
                }
                if (cboOnDays.CheckedItems.Count <= 0)
                {
                    if (bShowMessage)
                    {
                        System.Windows.Forms.MessageBox.Show("You must select at least one day.",
                            "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        cboOnDays.Focus();
                        cboOnDays.DropDown();
                    }
                    return false;
                }
            }
            else
            {
                // This branch runs only if neither radio button is checked. The getter throws in
                // that same case.
                if (bShowMessage)
                {
                    System.Windows.Forms.MessageBox.Show("You must select an option.",
                        "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                return false;
            }
            return true;
        }

        //Get/Set Schedule from/to UI.
        public ISchedule Schedule
        {
            get
            {
                // Each read builds a new MonthlySchedule, so changing the returned object does not
                // change the UI.
                MonthlySchedule monthlySchedule = new MonthlySchedule();

                //Get checked months.
                MonthsOfYear months = MonthsOfYear.None;
                // With January and March checked, months becomes January | March. With nothing
                // checked, it stays MonthsOfYear.None.
                foreach (ValueListItem valueListItem in cboMonths.CheckedItems)
                {
                    months |= (MonthsOfYear)valueListItem.DataValue;
                }
                monthlySchedule.Months = months;

                // The radio buttons decide which Parameters subtype is created. Only that mode's
                // combos are read, and the inactive mode's checks are ignored.
                if (rbDays.Checked)
                {
                    //Set day of month values.
                    MonthlySchedule.ScheduleByDaysOfMonthParameters parameters =
                        new MonthlySchedule.ScheduleByDaysOfMonthParameters();
                    foreach (ValueListItem valueListItem in cboDaysOfMonth.CheckedItems)
                    {
                        // Adds day numbers in CheckedItems order. LASTDAY goes into the same
                        // DaysOfMonth list as the plain day numbers.
                        parameters.DaysOfMonth.Add((int)valueListItem.DataValue);
                    }
                    monthlySchedule.Parameters = parameters;
                }
                else if (rbOn.Checked)
                {
                    //Set Weeks of month and days of the week.
                    MonthlySchedule.ScheduleByWeekParameters parameters =
                        new MonthlySchedule.ScheduleByWeekParameters();
                    // With First and Last checked, weeks becomes First | Last.
                    WeeksOfMonth weeks = WeeksOfMonth.None;
                    foreach (ValueListItem valueListItem in cboOnWeek.CheckedItems)
                    {
                        weeks |= (WeeksOfMonth)valueListItem.DataValue;
                    }
                    parameters.Weeks = weeks;

                    DaysOfWeek days = DaysOfWeek.Unspecified;
                    foreach (ValueListItem valueListItem in cboOnDays.CheckedItems)
                    {
                        days |= (DaysOfWeek)valueListItem.DataValue;
                    }
                    parameters.Days = days;

                    monthlySchedule.Parameters = parameters;
                }
                else
                {
                    // Reached only when neither radio button is checked.
                    throw new System.NotSupportedException("Invalid Monthy Schedule Type.");
                }

                return monthlySchedule;
            }
            set
            {
                // A null value is ignored and leaves the whole UI unchanged.
                if (value != null)
                {
                    if (!(value is MonthlySchedule))
                    {
                        throw new System.ArgumentException("Invalid argument type: " + value.GetType().Name +
                            ".  Expected type: " + typeof(MonthlySchedule).Name + ".");
                    }

                    MonthlySchedule schedule = (MonthlySchedule)value;

                    // Each month is checked exactly when all of its bits are in schedule.Months.
                    // For example, January | March checks those two items and unchecks the other
                    // ten.
                    foreach (ValueListItem valueListItem in cboMonths.ValueList.ValueListItems)
                    {
                        MonthsOfYear month = (MonthsOfYear)valueListItem.DataValue;
                        if ((month & schedule.Months) == month)
                        {
                            valueListItem.CheckState = CheckState.Checked;
                        }
                        else
                        {
                            valueListItem.CheckState = CheckState.Unchecked;
                        }
                    }

                    // The mode is chosen from the runtime type of Parameters. Setting the radio
                    // button fires CheckedChanged, which enables the matching combos.
                    if (schedule.Parameters is MonthlySchedule.ScheduleByDaysOfMonthParameters)
                    {
                        rbDays.Checked = true;
                        MonthlySchedule.ScheduleByDaysOfMonthParameters parameters =
                            (MonthlySchedule.ScheduleByDaysOfMonthParameters)schedule.Parameters;

                        // Only the day-of-month combo is rewritten here. The week and weekday
                        // combos keep whatever checks they had before.
                        foreach (ValueListItem valueListItem in cboDaysOfMonth.ValueList.ValueListItems)
                        {
                            // An item is checked when its int value, including LASTDAY, appears in
                            // DaysOfMonth.
                            if (parameters.DaysOfMonth.Contains((int)valueListItem.DataValue))
                            {
                                valueListItem.CheckState = CheckState.Checked;
                            }
                            else
                            {
                                valueListItem.CheckState = CheckState.Unchecked;
                            }
                        }
                    }
                    else if (schedule.Parameters is MonthlySchedule.ScheduleByWeekParameters)
                    {
                        rbOn.Checked = true;
                        MonthlySchedule.ScheduleByWeekParameters parameters =
                            (MonthlySchedule.ScheduleByWeekParameters)schedule.Parameters;

                        // Only the week and weekday combos are rewritten here. cboDaysOfMonth
                        // keeps its previous checks.
                        foreach (ValueListItem valueListItem in cboOnWeek.ValueList.ValueListItems)
                        {
                            WeeksOfMonth week = (WeeksOfMonth)valueListItem.DataValue;
                            // Same mask test as the months: an item with the Last value is checked
                            // when parameters.Weeks includes Last.
                            if ((week & parameters.Weeks) == week)
                            {
                                valueListItem.CheckState = CheckState.Checked;
                            }
                            else
                            {
                                valueListItem.CheckState = CheckState.Unchecked;
                            }
                        }

                        foreach (ValueListItem valueListItem in cboOnDays.ValueList.ValueListItems)
                        {
                            DaysOfWeek day = (DaysOfWeek)valueListItem.DataValue;
                            if ((day & parameters.Days) == day)
                            {
                                valueListItem.CheckState = CheckState.Checked;
                            }
                            else
                            {
                                valueListItem.CheckState = CheckState.Unchecked;
                            }
                        }
                    }
                    else
                    {
                        // The months have already been applied above when this throws, so the UI
                        // can be left partly updated.
                        throw new System.ArgumentException("Invalid parameter type: " +
                            schedule.Parameters.GetType().Name);
                    }
                }
            }
        }

        bool IScheduleTypeControl.Validate(bool bShowMessage)
        {
            // The explicit interface member forwards to ValidateInput, which shows messages only
            // when bShowMessage is true.
            return ValidateInput(bShowMessage);
        }
        #endregion

        #region Private Methods
        //Change which day Selection method(s) are enable.
        private void UpdateControlState()
        {
            // Enables the combos of the active mode and disables the others. If neither radio
            // button is checked, the Enabled states are left as they are.
            if (rbDays.Checked)
            {
                cboDaysOfMonth.Enabled = true;
                cboOnWeek.Enabled = false;
                cboOnDays.Enabled = false;
            }
            else if (rbOn.Checked)
            {
                cboOnWeek.Enabled = true;
                cboOnDays.Enabled = true;
                cboDaysOfMonth.Enabled = false;
            }
        }

        //Change event handler that enables/disables required controls
        //according to the state of the radio buttons.
        private void scheduleType_CheckedChanged(object sender, EventArgs e)
        {
            // Both radio buttons share this handler, and it fires for the button being unchecked
            // as well as the one being checked. It reads the current radio state each time, so
            // running twice gives the same result.
            UpdateControlState();
        }
        #endregion
    }
}
