/*
 * Static helpers shared by the schedule classes. They cover Sunday-based week arithmetic,
 * culture-based first and last weekdays, counting the calendar weeks a period spans, and parsing a
 * schedule string by offering it to each schedule type's parser in a fixed order. They also format
 * flag enums as English lists and ordinals, and build DateTimeOffset values for a wall-clock time
 * in a given zone.
 */
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Elvetix.Core.Scheduler
{
    public static class ScheduleUtils
    {
        #region Time Calculation Methods

        /// <summary>
        /// Gets the next week.
        /// </summary>
        /// <param name="dt">The dt.</param>
        public static DateTimeOffset GetNextWeek(DateTimeOffset dt)
        {
            // DayOfWeek counts Sunday as 0, so this always lands on the next Sunday at midnight
            // whatever the culture. A Wednesday (3) moves forward 4 days, and a Sunday moves
            // forward a full 7.
            return GetDate(dt.AddDays(7 - (int)dt.DayOfWeek));
        }

        /// <summary>
        /// Gets the beginning of week.
        /// </summary>
        /// <param name="dt">The dt.</param>
        public static DateTimeOffset GetBeginningOfWeek(DateTimeOffset dt)
        {
            // Goes back to the Sunday of the same week; a Sunday stays on its own date.
            return GetDate(dt.AddDays(-(int)dt.DayOfWeek));
        }

        /// <summary>
        /// Gets the date.
        /// </summary>
        /// <param name="dt">The dt.</param>
        public static DateTimeOffset GetDate(DateTimeOffset dt)
        {
            // Subtracting TimeOfDay gives midnight while keeping the value's own offset.
            return dt - dt.TimeOfDay;
        }

        /// <summary>
        /// Gets the first day of week.
        /// </summary>
        public static DayOfWeek GetFirstDayOfWeek(CultureInfo culture)
        {
            return culture.DateTimeFormat.FirstDayOfWeek;
        }

        /// <summary>
        /// Gets the last day of week.
        /// </summary>
        public static DayOfWeek GetLastDayOfWeek(CultureInfo culture)
        {
            // For example, a Monday (1) first day gives (1+6)%7 = 0, Sunday, and a Sunday first
            // day gives 6, Saturday.
            return (DayOfWeek)(((int)GetFirstDayOfWeek(culture) + 6) % 7);
        }

        /// <summary>
        /// Calculates the number of calendar weeks.
        /// </summary>
        /// <param name="periodStart">The period start.</param>
        /// <param name="periodEnd">The period end.</param>
        public static int CalculateNumberOfCalendarWeeks(DateTime periodStart, DateTime periodEnd, CultureInfo culture)
        {
            int daysInWeek = 7;
            DateTime startDate;
            // Moves the period start back to the first day of its week. With a Monday-first
            // culture and a start on Sunday (0), the offset is -1, so the start moves back 6 days
            // to the previous Monday.
            int startOffset = (int)periodStart.DayOfWeek - (int)GetFirstDayOfWeek(culture);

            if (startOffset >= 0)
            {
                startDate = periodStart.AddDays(-startOffset);
            }
            else
            {
                startDate = periodStart.AddDays(-(startOffset + daysInWeek));
            }

            DateTime endDate;
            // Moves the period end forward to the last day of its week in the same way.
            int endOffset = (int)GetLastDayOfWeek(culture) - (int)periodEnd.DayOfWeek;

            if (endOffset >= 0)
            {
                endDate = periodEnd.AddDays(endOffset);
            }
            else
            {
                endDate = periodEnd.AddDays(endOffset + daysInWeek);
            }

            // For example, with a Monday-first culture, Monday the 1st through Sunday the 14th
            // spans 13 days; 13/7 truncates to 1, plus 1 gives 2 weeks. Any time-of-day fraction
            // is also truncated.
            return 1 + (int)((endDate - startDate).TotalDays / daysInWeek);
        }

        #endregion Time Calculation Methods

        #region Public Methods

        public static bool TryParse(string value, out ISchedule schedule)
        {
            schedule = null;

            // Null, empty and whitespace-only strings are rejected before any parser runs.
            if (string.IsNullOrEmpty(value) || string.IsNullOrEmpty(value.Trim()))
                return false;

            // try to parse nearest weekday schedule first: the monthly and weekly patterns are not
            // anchored and would take its inner schedule text
            if (NearestWeekdaySchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse monthly schedule
            else if (MonthlySchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse weekly schedule
            else if (WeeklySchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse daily schedule
            else if (DailySchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse interval schedule
            else if (IntervalSchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse absolute(one time) schedule
            else if (OneTimeSchedule.TryParse(value, out schedule))
            {
                return true;
            }
            // try to parse cron schedule
            else if (CronSchedule.TryParse(value, out schedule))
            {
                return true;
            }

            // The first parser that accepts the string wins, so this order decides the type when a
            // string fits more than one pattern; for example, weekly text is offered to the
            // monthly parser before the weekly one.
            return false;
        }

        internal static string JoinString(IList<string> list)
        {
            if (list == null || list.Count <= 0) { return string.Empty; }

            string toReturn = "";
            for (int i = 0; i < list.Count; i++)
            {
                toReturn += list[i];

                // Produces English list punctuation. ["Monday","Wednesday","Friday"] gives
                // "Monday, Wednesday and Friday", two items give "A and B", one item gives just
                // that item, and null or empty gives "".
                if (i < list.Count - 2) { toReturn += ", "; }
                else if (i < list.Count - 1) { toReturn += " and "; }
            }
            return toReturn;
        }

        public static string EnumValueToString(Enum enumValue)
        {
            return JoinString(GetEnumFlagValues(enumValue));
        }

        internal static string[] GetEnumFlagValues(Enum enumValue)
        {
            var values = Enum.GetValues(enumValue.GetType());
            List<string> lsValues = new List<string>();

            var iValue = Convert.ToInt64(enumValue);

            foreach (var value in values)
            {
                var iFlagValue = Convert.ToInt64(value);
                // A defined member is listed when it is non-zero and all of its bits are set in
                // the value, in Enum.GetValues order. The zero member is never listed, so a value
                // of 0 gives an empty array, and a multi-bit member is listed alongside its
                // single-bit parts.
                if (iFlagValue != 0 && (iFlagValue & iValue) == iFlagValue)
                {
                    lsValues.Add(value.ToString());
                }
            }

            return lsValues.ToArray();
        }

        public static string ConvertToOrdinal(int i)
        {
            String ith;
            int lastTwoDigits = i % 100;
            // Endings in 11 to 13 always take "th", so 112 gives "112th". Otherwise the last digit
            // decides, so 21 gives "21st" and 102 gives "102nd".
            if (lastTwoDigits >= 11 && lastTwoDigits <= 13)
            {
                ith = "th";
            }
            else
            {
                switch (i % 10)
                {
                    case 1:
                        ith = "st";
                        break;
                    case 2:
                        ith = "nd";
                        break;
                    case 3:
                        ith = "rd";
                        break;
                    default:
                        ith = "th";
                        break;
                }
            }
            return i + ith;
        }

        #region DateTimeOffset Helpers

        public static DateTimeOffset CreateDateTime(int year, int month, int day, int hour, int minute, int second, int millisecond, TimeZoneInfo tz)
        {
            // The kind is Unspecified so that GetUtcOffset reads the value as wall-clock time in
            // tz. The offset therefore reflects whether daylight time applies on that date in that
            // zone.
            var startLocal = new DateTime(year, month, day, hour, minute, second, millisecond, DateTimeKind.Unspecified);
            var offset = tz.GetUtcOffset(startLocal);

            return new DateTimeOffset(startLocal, offset);
        }

        public static DateTimeOffset CreateDateTime(int year, int month, int day, int hour, int minute, int second, TimeZoneInfo tz)
        {
            return CreateDateTime(year, month, day, hour, minute, second, 0, tz);
        }

        public static DateTimeOffset CreateDate(int year, int month, int day, TimeZoneInfo tz)
        {
            return CreateDateTime(year, month, day, 0, 0, 0, tz);
        }

        public static DateTimeOffset CreateLocalDateTime(int year, int month, int day, int hour, int minute, int second)
        {
            return CreateDateTime(year, month, day, hour, minute, second, TimeZoneInfo.Local);
        }

        public static DateTimeOffset CreateLocalDateTime(int year, int month, int day)
        {
            // This three-argument overload is midnight local time, the same as CreateLocalDate.
            return CreateLocalDate(year, month, day);
        }

        public static DateTimeOffset CreateLocalDate(int year, int month, int day)
        {
            return CreateDate(year, month, day, TimeZoneInfo.Local);
        }

        public static DateTimeOffset CreateUtcDate(int year, int month, int day)
        {
            // Midnight with a zero offset.
            return CreateDate(year, month, day, TimeZoneInfo.Utc);
        }

        #endregion DateTimeOffset Helpers

        #endregion Public Methods
    }
}
