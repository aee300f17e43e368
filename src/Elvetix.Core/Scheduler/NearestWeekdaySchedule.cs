/*
 * Wraps another schedule and moves each of its occurrences off the weekend, Saturday back to
 * Friday and Sunday forward to Monday. The wrapped schedule's time zone, start and end are copied
 * onto the wrapper when it is constructed, which is the only place the private setter runs.
 * TryParse accepts "Weekday closest to <schedule>" and hands the remainder to
 * ScheduleUtils.TryParse. ToString writes the same prefix in front of the inner schedule's text.
 */
using System;
using Elvetix.Core.Json;
using Newtonsoft.Json;

using System.Text.RegularExpressions;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace Elvetix.Core.Scheduler
{
    [Serializable]
    [DataContract]
    [ScheduleInfo(ScheduleType.NearestWeekday)]
    public class NearestWeekdaySchedule : ScheduleBase
    {
        private ISchedule _sched;

        public NearestWeekdaySchedule(ISchedule schedule)
        {
            this.BaseSchedule = schedule;
        }

        public ISchedule BaseSchedule
        {
            get { return _sched; }
            private set
            {
                // The exception names the constructor's parameter. Later changes to the inner
                // schedule's start, end or zone are not copied again.
                if (value == null)
                    throw new ArgumentNullException("schedule");

                _sched = value;
                this.TimeZone = value.TimeZone;
                this.Starts = value.Starts;
                this.Ends = value.Ends;
            }
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            DateTimeOffset? baseOcc = null;
            baseOcc = BaseSchedule.GetNextOccurrence(baseTime, endTime);
            if (!baseOcc.HasValue)
                return null;
            DateTimeOffset origOcc = baseOcc.Value;
            
            // Saturday is handled first, and the Friday it produces is not caught by the Sunday
            // check that follows.
            if (baseOcc.Value.DayOfWeek == DayOfWeek.Saturday)
            {
                baseOcc = baseOcc.Value.AddDays(-1);
            }

            if (baseOcc.Value.DayOfWeek == DayOfWeek.Sunday)
            {
                baseOcc = baseOcc.Value.AddDays(1);
            }

            // A shifted date that lands exactly on baseTime is not returned; instead the search
            // restarts one week after baseTime.
            if (baseOcc == baseTime)
                return GetNextOccurrenceInternal(baseTime.AddDays(7), endTime, true);

            // A date moved back to before baseTime is skipped by searching on from the unmoved date.
            if (baseOcc < baseTime)
                return GetNextOccurrenceInternal(origOcc, endTime, true);

            return baseOcc;
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            NearestWeekdaySchedule scheduleNW = null;
            if (NearestWeekdaySchedule.TryParse(expression, out scheduleNW))
            {
                schedule = scheduleNW;
                return true;
            }

            return false;
        }

        public static bool TryParse(string value, out NearestWeekdaySchedule schedule)
        {
            schedule = null;
            if (string.IsNullOrEmpty(value))
                return false;

            // The pattern is anchored, so the prefix must start the text, and the captured
            // remainder must itself parse as a schedule for the whole parse to succeed.
            string strExp = @"^Weekday closest to (?<schedule>.+)$";
            var regEx = new Regex(strExp, RegexOptions.IgnoreCase);

            var m = regEx.Match(value);
            if (m.Success && m.Groups["schedule"].Success)
            {
                ISchedule baseSched = null;
                if (ScheduleUtils.TryParse(m.Groups["schedule"].Value, out baseSched))
                {
                    schedule = new NearestWeekdaySchedule(baseSched);
                    return true;
                }
            }

            schedule = null;
            return false;
        }

        public override string ToString()
        {
            return "Weekday closest to " + BaseSchedule.ToString();
        }
    }
}
