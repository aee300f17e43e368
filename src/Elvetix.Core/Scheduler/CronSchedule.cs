/*
 * Parses a five-field cron expression into a set of allowed values per field and finds the next
 * minute that matches it. Setting Expression validates the text and stores the parsed sets, plus
 * flags that say whether each day field is a bare star. TryParse validates the text before it
 * builds a schedule. GetNextOccurrenceInternal walks forward from the base time, skipping whole
 * months, days and hours that cannot match before it steps minute by minute. It passes the first
 * match to AdjustTime.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace Elvetix.Core.Scheduler
{
    /// <summary>
    /// A five-field cron expression: minute, hour, day of month, month, day of week (0 or 7 is
    /// Sunday). Each field takes "*", numbers, ranges "a-b", lists "a,b" and steps "/n". When both
    /// day fields are restricted, a day matching either one counts, as in cron.
    /// </summary>
    [Serializable]
    [DataContract]
    [ScheduleInfo(ScheduleType.Cron)]
    public class CronSchedule : ScheduleBase
    {
        /// <summary>
        /// Inclusive minimum and maximum for each field, in field order. Day of week allows 7,
        /// which parsing stores as 0.
        /// </summary>
        private static readonly int[][] Ranges = { new[] { 0, 59 }, new[] { 0, 23 }, new[] { 1, 31 }, new[] { 1, 12 }, new[] { 0, 7 } };

        /// <summary>
        /// Indexes 0 to 4 are minute, hour, day of month, month and day of week. Only the
        /// Expression setter assigns these sets.
        /// </summary>
        [NonSerialized]
        private HashSet<int>[] _fields;
        private bool _dayOfMonthAny, _dayOfWeekAny;
        private string _expression;

        public CronSchedule() { }

        public CronSchedule(string expression)
        {
            Expression = expression;
        }

        [DataMember]
        public string Expression
        {
            get { return _expression; }
            set
            {
                HashSet<int>[] fields;
                // Parsing runs before any field changes, so a null or invalid value throws
                // FormatException and leaves the previous expression in place.
                if (!TryParseFields(value, out fields))
                    throw new FormatException("Invalid cron expression: '" + value + "'");
                _expression = value.Trim();
                _fields = fields;
                // The text is split again here only to read the raw day fields. The parse above
                // has already checked that there are five parts.
                var parts = _expression.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                _dayOfMonthAny = parts[2] == "*";
                _dayOfWeekAny = parts[4] == "*";
            }
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            HashSet<int>[] fields;
            if (!TryParseFields(expression, out fields))
                return false;
            schedule = new CronSchedule(expression);
            return true;
        }

        /// <summary>
        /// Each field is a comma list of items. Each item is "*", "a" or "a-b", with an optional
        /// "/n" step. In the minute field, "5-20/5" gives 5, 10, 15, 20, and "10/15" runs to the
        /// maximum, giving 10, 25, 40, 55. Any item that is out of range, reversed or unparsable
        /// fails the whole expression.
        /// </summary>
        private static bool TryParseFields(string expression, out HashSet<int>[] fields)
        {
            fields = null;
            if (string.IsNullOrEmpty(expression))
                return false;
            var parts = expression.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            if (parts.Length != 5)
                return false;

            var result = new HashSet<int>[5];
            for (int i = 0; i < 5; i++)
            {
                result[i] = new HashSet<int>();
                foreach (var item in parts[i].Split(','))
                {
                    int min = Ranges[i][0], max = Ranges[i][1], step = 1;
                    string range = item;
                    int slash = item.IndexOf('/');
                    if (slash >= 0)
                    {
                        if (!int.TryParse(item.Substring(slash + 1), out step) || step <= 0)
                            return false;
                        range = item.Substring(0, slash);
                    }
                    int from, to;
                    if (range == "*")
                    {
                        from = min;
                        to = max;
                    }
                    else
                    {
                        var bounds = range.Split('-');
                        // "-5" splits into an empty first piece and "1--2" into three pieces, so
                        // negative numbers fail here.
                        if (bounds.Length > 2 || !int.TryParse(bounds[0], out from))
                            return false;
                        to = from;
                        if (bounds.Length == 2 && !int.TryParse(bounds[1], out to))
                            return false;
                        if (slash >= 0 && bounds.Length == 1)
                            to = max;
                    }
                    if (from < min || to > max || from > to)
                        return false;
                    for (int v = from; v <= to; v += step)
                        result[i].Add(i == 4 && v == 7 ? 0 : v);
                }
            }
            fields = result;
            return true;
        }

        private bool IsDayMatch(DateTimeOffset dt)
        {
            // If either day field is a bare star, both must match, which leaves only the
            // restricted one to decide. If both are restricted, either one is enough. For example,
            // "0 0 13 * 5" fires on every 13th and on every Friday.
            bool dom = _fields[2].Contains(dt.Day);
            bool dow = _fields[4].Contains((int)dt.DayOfWeek);
            if (_dayOfMonthAny || _dayOfWeekAny)
                return dom && dow;
            return dom || dow;
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            // Whole minutes only; an occurrence equal to baseTime counts only when bIsRecursive.
            var dt = new DateTimeOffset(baseTime.Year, baseTime.Month, baseTime.Day, baseTime.Hour, baseTime.Minute, 0, baseTime.Offset);
            // dt is earlier than baseTime when seconds or ticks were dropped, so that minute has
            // already passed and is skipped.
            if (dt < baseTime || !bIsRecursive)
                dt = dt.AddMinutes(1);

            // The search gives up five years after baseTime. An expression that never matches,
            // such as "0 0 31 2 *", therefore returns null instead of looping.
            var limit = baseTime.AddYears(5);
            while (dt <= endTime && dt < limit)
            {
                if (!_fields[3].Contains(dt.Month))
                {
                    // A month that does not match jumps to midnight on the first of the next
                    // month.
                    dt = new DateTimeOffset(dt.Year, dt.Month, 1, 0, 0, 0, dt.Offset).AddMonths(1);
                    continue;
                }
                if (!IsDayMatch(dt))
                {
                    // Jumping to midnight of the next day, or below to the top of the next hour,
                    // lets the smaller fields be checked again from their first value.
                    dt = new DateTimeOffset(dt.Year, dt.Month, dt.Day, 0, 0, 0, dt.Offset).AddDays(1);
                    continue;
                }
                if (!_fields[1].Contains(dt.Hour))
                {
                    dt = new DateTimeOffset(dt.Year, dt.Month, dt.Day, dt.Hour, 0, 0, dt.Offset).AddHours(1);
                    continue;
                }
                if (!_fields[0].Contains(dt.Minute))
                {
                    dt = dt.AddMinutes(1);
                    continue;
                }
                return AdjustTime(dt);
            }
            return null;
        }

        public override string ToString()
        {
            // Returns the trimmed expression, or null for a schedule made with the parameterless
            // constructor.
            return Expression;
        }
    }
}
