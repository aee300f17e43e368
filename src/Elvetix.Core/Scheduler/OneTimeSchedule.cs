/*
 * A single occurrence at Starts, reported only while it still lies after baseTime. TryParse
 * accepts the word "Once", which is also what ToString returns, and the parse itself does not
 * assign Starts.
 */
using System;

namespace Elvetix.Core.Scheduler
{
    [Serializable]
    [ScheduleInfo(ScheduleType.OneTime)]
    public class OneTimeSchedule : ScheduleBase
    {
        public OneTimeSchedule() { }

        public OneTimeSchedule(DateTime scheduleOn)
        {
            this.Starts = scheduleOn;
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            OneTimeSchedule scheduleOneTime = null;
            if (OneTimeSchedule.TryParse(expression, out scheduleOneTime))
            {
                schedule = scheduleOneTime;
                return true;
            }

            return false;
        }

        public static bool TryParse(string value, out OneTimeSchedule schedule)
        {
            schedule = null;
            // Whitespace-only text is rejected, but the word itself is not trimmed, so " Once"
            // fails.
            if (string.IsNullOrEmpty(value) || string.IsNullOrEmpty(value.Trim()))
                return false;

            if (value.Equals("Once", StringComparison.OrdinalIgnoreCase))
            {
                schedule = new OneTimeSchedule();
                return true;
            }

            return false;
        }

        public override DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            // The result of the internal search is passed through GetAdjustedEndTime before it is
            // returned.
            DateTimeOffset? start = this.GetNextOccurrenceInternal(baseTime, endTime);
            start = GetAdjustedEndTime(start);
            return start;
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            baseTime = this.AdjustTime(baseTime);
            endTime = this.AdjustTime(endTime);

            var start = this.StartsInternal;
            
            // The test amounts to start <= baseTime. With Starts at 09:00, a baseTime of 08:59
            // returns 09:00 and a baseTime of 09:00 returns null; endTime is adjusted but not
            // consulted.
            return (baseTime == start || start <= baseTime) ? null : (DateTimeOffset?)start;
        }

        public override string ToString()
        {
            return "Once";
        }
    }
}
