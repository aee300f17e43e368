/*
 * Daily repetition is delegated to an IntervalSchedule held in a private field, whose interval is
 * a whole number of days set by the parameterless constructor and by the Days property. TryParse
 * accepts "Everyday" or "Every N days", and ToString writes the same two forms back, so a one-day
 * schedule prints as "Everyday". Each next-occurrence query first copies this schedule's start,
 * end, time zone and culture onto the inner schedule and then asks it for the answer.
 */
using System;
using System.Text.RegularExpressions;

namespace Elvetix.Core.Scheduler
{
    /// <summary>
    /// Plain pair of an integer value and a position, with no behaviour of its own.
    /// </summary>
    public class ValueSet
    {
        public int theValue;
        public int pos;
    }

    [Serializable]
    [ScheduleInfo(ScheduleType.Daily)]
    public class DailySchedule : ScheduleBase
    {
        private IntervalSchedule _sched = null;
        public DailySchedule()
        {
            _sched = new IntervalSchedule();
            _sched.Interval = TimeSpan.FromDays(1);
        }

        public DailySchedule(int days)
            : this()
        {
            this.Days = days;
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            DailySchedule scheduleDaily = null;
            if (DailySchedule.TryParse(expression, out scheduleDaily))
            {
                schedule = scheduleDaily;
                return true;
            }

            return false;
        }

        public static bool TryParse(string value, out DailySchedule schedule)
        {
            schedule = null;
            if (string.IsNullOrEmpty(value))
                return false;

            // Trimming lets surrounding spaces through and both checks ignore case, but the
            // pattern is anchored and needs the plural, so "Every 3 DAYS" parses while "Every 1
            // day" does not.
            value = value.Trim();
            if (string.Equals("Everyday", value, StringComparison.OrdinalIgnoreCase))
            {
                schedule = new DailySchedule(1);
                return true;
            }

            string strExp = @"^Every (?<days>\d+) days$";

            Match m = Regex.Match(value, strExp, RegexOptions.IgnoreCase);
            if (m.Success)
            {
                int days = Convert.ToInt32(m.Groups["days"].Value);
                schedule = new DailySchedule(days);
                return true;
            }
            return false;
        }

        public int Days
        {
            // TimeSpan.Days is only the whole-day part, which is all the interval holds here:
            // setting Days = 3 stores FromDays(3) and reads back 3.
            get { return _sched.Interval.Days; }
            set
            {
                _sched.Interval = TimeSpan.FromDays(value);
            }
        }

        public override string ToString()
        {
            if (_sched.Interval.Days == 1)
                return "Everyday";

            return string.Format("Every {0} days", _sched.Interval.Days);
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            // The inner schedule keeps its own settings, so they are copied again on every call;
            // without this, later changes to this schedule's Starts or Ends would not reach the
            // inner schedule.
            _sched.Starts = this.Starts;
            _sched.TimeZone = this.TimeZone;
            _sched.Culture = this.Culture;
            _sched.Ends = this.Ends;
            return _sched.GetNextOccurrence(baseTime, endTime);
        }
    }
}
