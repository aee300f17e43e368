/*
 * Repeats at a fixed TimeSpan counted from the schedule's start, returning the first whole
 * multiple of Interval that lies after baseTime. TryParse reads the interval with
 * TimeSpan.TryParse, and ToString writes it back with TimeSpan.ToString. The public
 * GetNextOccurrence returns null when baseTime is past endTime, before any search is made.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Elvetix.Core.Json;
using Newtonsoft.Json;

namespace Elvetix.Core.Scheduler
{
    [Serializable]
    [ScheduleInfo(ScheduleType.Interval)]
    public class IntervalSchedule : ScheduleBase
    {
        public IntervalSchedule() { }

        public IntervalSchedule(TimeSpan interval)
        {
            this.Interval = interval;
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            IntervalSchedule scheduleInterval = null;
            if (IntervalSchedule.TryParse(expression, out scheduleInterval))
            {
                schedule = scheduleInterval;
                return true;
            }

            return false;
        }

        public static bool TryParse(string value, out IntervalSchedule schedule)
        {
            schedule = null;
            if (string.IsNullOrEmpty(value))
                return false;

            TimeSpan result;

            // Uses TimeSpan's own text format, so "1.02:00:00" becomes one day and two hours.
            if (TimeSpan.TryParse(value, out result))
            {
                schedule = new IntervalSchedule(result);
                return true;
            }

            return false;
        }

        [JsonProperty(TypeNameHandling = TypeNameHandling.All)]
        [JsonConverter(typeof(TimespanConverter))]
        public TimeSpan Interval { get; set; }

        public override DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            if (baseTime > endTime)
                return null;

            return GetNextOccurrenceInternal(baseTime, endTime, false);
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            baseTime = this.AdjustTime(baseTime);
            endTime = this.AdjustTime(endTime);

            // Counts the whole intervals from the start that lie strictly past baseTime. With a
            // start of 08:00, an interval of 1 h and a baseTime of 10:30, the difference is 2.5 h
            // + 1 ms, the ceiling is 3, and the result is 11:00. A baseTime of 10:00 also gives 3,
            // because the added millisecond pushes an exact hit on to the next interval.
            TimeSpan dtDiff = baseTime.Subtract(StartsInternal).Add(TimeSpan.FromMilliseconds(1));
            double dTicks = dtDiff.Ticks;
            // Clamping at zero makes any baseTime before the start return the start itself.
            double dCount = Math.Max(0, Math.Ceiling(dTicks / Interval.Ticks));
            TimeSpan diff = TimeSpan.FromTicks((long)dCount * Interval.Ticks);
            DateTimeOffset dt = StartsInternal.Add(diff);
            // Only Ends cuts the series off here; endTime is adjusted but never compared.
            if (EndsInternal != null && dt > EndsInternal.GetValueOrDefault())
                return null;

            if (dt == baseTime)
                return GetNextOccurrenceInternal(baseTime.AddSeconds(1), endTime, true);

            return dt;
        }

        public override int GetHashCode()
        {
            // Hashing the text form makes two schedules with the same Interval hash alike,
            // whatever their start.
            return ToString().GetHashCode();
        }

        public override string ToString()
        {
            return Interval.ToString();
        }
    }
}
