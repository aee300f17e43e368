/*
 * Builds ISchedule objects for weekly day sets, for the weekend of a culture and for each
 * supported Holiday value. Fixed-date holidays become a MonthlySchedule on one day of one month,
 * and floating ones become a MonthlySchedule on an nth or last weekday of a month. The Friday
 * after Thanksgiving gets its own schedule class because it is defined relative to another date.
 * Any holiday schedule can optionally be wrapped in a NearestWeekdaySchedule, and HolidayAttribute
 * carries a display name and a flag for whether a holiday may land on a weekend.
 */
using System;
using System.Globalization;
using System.Linq;

namespace Elvetix.Core.Scheduler
{
    public static class HolidayHelper
    {
        public static ISchedule GetRecurringWeeklyDaySchedule(params DayOfWeek[] days)
        {
            var weeklySched = new WeeklySchedule();
            // Weeks = 1 makes the schedule repeat every week on each of the given days.
            weeklySched.Weeks = 1;
            weeklySched.SetDayOfWeek(days);
            return weeklySched;
        }

        /// <summary>
        /// The weekend is taken as the culture's first and last day of the week, or as Saturday
        /// and Sunday when the week starts on Monday.
        /// </summary>
        public static ISchedule GetWeekendSchedule(CultureInfo culture)
        {
            DayOfWeek firstDayOfWeek = ScheduleUtils.GetFirstDayOfWeek(culture);
            DayOfWeek lastDayOfWeek = ScheduleUtils.GetLastDayOfWeek(culture);
            if (firstDayOfWeek == DayOfWeek.Monday)
                firstDayOfWeek = DayOfWeek.Saturday;
            return GetRecurringWeeklyDaySchedule(new DayOfWeek[] { firstDayOfWeek, lastDayOfWeek });
        }

        public static ISchedule GetHolidaySchedule(Holiday holiday)
        {
            // Gives the holiday's own date, with no shift off the weekend.
            return HolidayHelper.GetHolidaySchedule(holiday, false);
        }

        public static ISchedule GetHolidaySchedule(Holiday holiday, bool bObserveNearestWeekday)
        {
            ISchedule sched = null;

            switch (holiday)
            {
                case Holiday.NewYears:
                    // Fixed dates pass a day number, while floating dates pass a week of the month
                    // plus a weekday, such as the fourth Thursday of November.
                    sched = new MonthlySchedule(MonthsOfYear.January, 1);
                    break;
                case Holiday.MartinLutherKingJrDay:
                    sched = new MonthlySchedule(MonthsOfYear.January, WeeksOfMonth.Third,
                        DaysOfWeek.Monday);
                    break;
                case Holiday.WashingtonsBirthday:
                    sched = new MonthlySchedule(MonthsOfYear.February, WeeksOfMonth.Third,
                        DaysOfWeek.Monday);
                    break;
                case Holiday.MemorialDay:
                    sched = new MonthlySchedule(MonthsOfYear.May, WeeksOfMonth.Last,
                        DaysOfWeek.Monday);
                    break;
                case Holiday.IndependenceDay:
                    sched = new MonthlySchedule(MonthsOfYear.July, 4);
                    break;
                case Holiday.LaborDay:
                    sched = new MonthlySchedule(MonthsOfYear.September, WeeksOfMonth.First,
                        DaysOfWeek.Monday);
                    break;
                case Holiday.ColumbusDay:
                    sched = new MonthlySchedule(MonthsOfYear.October, WeeksOfMonth.Second,
                        DaysOfWeek.Monday);
                    break;
                case Holiday.VeteransDay:
                    sched = new MonthlySchedule(MonthsOfYear.November, 11);
                    break;
                case Holiday.ThanksgivingDay:
                    sched = new MonthlySchedule(MonthsOfYear.November, WeeksOfMonth.Fourth,
                        DaysOfWeek.Thursday);
                    break;
                case Holiday.DayAfterThanksgiving:
                    // The Friday after the fourth Thursday can be the fourth or the fifth Friday
                    // of November, so it cannot be written as a single week-and-weekday pair.
                    sched = new DayAfterThanksgivingSchedule();
                    break;
                case Holiday.ChristmasDay:
                    sched = new MonthlySchedule(MonthsOfYear.December, 25);
                    break;
                default:
                    // A Holiday value with no case here throws rather than returning null.
                    throw new NotSupportedException("The holiday: " + holiday.ToString() + " is not supported.");
            }

            if (bObserveNearestWeekday)
            {
                // The wrapper copies time zone, start and end from the inner schedule only at this
                // point.
                sched = new NearestWeekdaySchedule(sched);
            }
            return sched;
        }
    }

    /// <summary>
    /// The next occurrence is one day after the next fourth Thursday of November found from
    /// one day before baseTime.
    /// </summary>
    public class DayAfterThanksgivingSchedule : ScheduleBase
    {
        private MonthlySchedule _monthSched = null;
        public DayAfterThanksgivingSchedule()
        {
            _monthSched = new MonthlySchedule(MonthsOfYear.November, WeeksOfMonth.Fourth,
                        DaysOfWeek.Thursday);
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            // Starting one day early lets a baseTime that falls on the Friday still find the
            // Thursday before it and turn it into that Friday; endTime is not passed on.
            DateTimeOffset? dt = _monthSched.GetNextOccurrence(baseTime.AddDays(-1));
            if (dt != null)
                dt = dt.Value.AddDays(1);

            return dt;
        }
    }

    public class HolidayAttribute : Attribute
    {
        /// <summary>
        /// The one-argument form leaves CanFallOnWeekend false.
        /// </summary>
        public HolidayAttribute(string friendyName) : this(friendyName, false) {}

        public HolidayAttribute(string friendyName, bool bCanFallOnWeekend)
        {
            this.FriendlyName = friendyName;
            this.CanFallOnWeekend = bCanFallOnWeekend;
        }
        public string FriendlyName { get; set; }
        public bool CanFallOnWeekend { get; set; }
    }
}
