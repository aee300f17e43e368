/*
 * Monthly schedules pick days inside a set of months. The months are stored as a MonthsOfYear bit
 * mask, which the Months setter also expands into an ascending list of month numbers. The days
 * come from one of two parameter classes: explicit days of the month, where -1 means the last day,
 * or weeks of the month combined with weekdays. GetNextOccurrenceInternal asks the parameters for
 * the candidate dates in baseTime's month and, failing that, recurses into the next listed month
 * or into January of the following year. TryParse reads "<days or weeks> of <months>", and
 * ToString writes the same shape.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using Elvetix.Core.Json;
using Newtonsoft.Json;

namespace Elvetix.Core.Scheduler
{
    [Serializable]
    [ScheduleInfo(ScheduleType.Monthly)]
    [KnownType(typeof(ScheduleByDaysOfMonthParameters))]
    [KnownType(typeof(ScheduleByWeekParameters))]
    public class MonthlySchedule : ScheduleBase
    {
        /// <summary>
        /// _lsMonths is derived from _months and rebuilt whenever Months is set; the parameterless
        /// constructor leaves it empty, which GetNextOccurrenceInternal treats as a schedule that
        /// never occurs.
        /// </summary>
        private MonthsOfYear _months = MonthsOfYear.None;
        private List<int> _lsMonths = null;
        
        public MonthlySchedule()
        {
            _lsMonths = new List<int>();
        }

        public MonthlySchedule(MonthsOfYear months, WeeksOfMonth weeks, DaysOfWeek days)
        {
            this.Months = months;
            this.Parameters = new ScheduleByWeekParameters(weeks, days);
        }

        public MonthlySchedule(MonthsOfYear months, params int[] daysOfMonth)
        {
            this.Months = months;
            this.Parameters = new ScheduleByDaysOfMonthParameters(daysOfMonth);
        }

        [JsonProperty(ItemTypeNameHandling = TypeNameHandling.All)]
        public MonthsOfYear Months
        {
            get { return _months; }
            set
            {
                _months = value;
                _lsMonths = new List<int>();
                // Bit i stands for month i + 1, so bit 0 is January and bit 11 is December.
                // Walking the bits upward keeps the list ascending, which the next-month search
                // relies on.
                for (int i = 0; i <= 11; i++)
                {
                    int nmonth = (int)Math.Pow(2, i);
                    if ((nmonth & (int)value) == nmonth)
                    {
                        _lsMonths.Add(i + 1);
                    }
                }
            }
        }

        [JsonProperty(ItemTypeNameHandling = TypeNameHandling.All)]
        public MonthScheduleParameters Parameters { get; set; }

        [Serializable]
        public abstract class MonthScheduleParameters
        {
            public abstract bool IsValid { get; }
            public abstract List<DateTime> GetValidDays(int year, int month, TimeSpan timeOfDay);
        }

        [Serializable]
        public class ScheduleByDaysOfMonthParameters : MonthScheduleParameters
        {
            /// <summary>
            /// Sentinel for the last day of whichever month is being expanded; GetValidDays
            /// resolves it to a real day.
            /// </summary>
            public const int LASTDAY = -1;
            public ScheduleByDaysOfMonthParameters()
            {
                this.DaysOfMonth = new List<int>();
            }

            public ScheduleByDaysOfMonthParameters(params int[] daysOfMonth)
                : this((IEnumerable<int>)daysOfMonth)
            {
            }

            public ScheduleByDaysOfMonthParameters(IEnumerable<int> daysOfMonth)
            {
                this.DaysOfMonth = new List<int>(daysOfMonth);
            }

            public override bool IsValid
            {
                get
                {
                    return this.DaysOfMonth != null && this.DaysOfMonth.Count > 0;
                }
            }

            public static bool TryParse(string expression, out ScheduleByDaysOfMonthParameters schedByDaysOfMonth)
            {
                schedByDaysOfMonth = null;
                if (string.IsNullOrEmpty(expression))
                    return false;

                schedByDaysOfMonth = new ScheduleByDaysOfMonthParameters();
                // The first pattern only checks that the text holds an ordinal list followed by
                // "day" or "days"; the second then pulls out each ordinal or "Last" one at a time.
                // For "1st, 15th and Last days" the list becomes 1, 15, -1.
                string strDayExp = @"((((\d+(st|rd|th|nd))|Last)(,\s*|\s+and\s+)?)+) days?";
                string strOrdinalDayExp = @"(?<day>\d+)(st|rd|th|nd)|(?<day>Last)";

                if (!Regex.IsMatch(expression, strDayExp, RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline))
                {
                    schedByDaysOfMonth = null;
                    return false;
                }

                foreach (Match m in Regex.Matches(expression, strOrdinalDayExp, RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline))
                {
                    if (m.Groups["day"].Success)
                    {
                        string strDay = m.Groups["day"].Value;
                        // Case is ignored here as it is in the pattern, so "last" also maps to
                        // LASTDAY.
                        if (strDay.Trim().Equals("Last", StringComparison.OrdinalIgnoreCase))
                        {
                            schedByDaysOfMonth.DaysOfMonth.Add(LASTDAY);
                        }
                        else
                        {
                            schedByDaysOfMonth.DaysOfMonth.Add(Convert.ToInt32(strDay));
                        }
                    }
                }

                return true;
            }

            public List<int> DaysOfMonth { get; set; }

            public override List<DateTime> GetValidDays(int year, int month, TimeSpan timeOfDay)
            {
                int daysInMonth = DateTime.DaysInMonth(year, month);
                List<DateTime> lsValidDays = new List<DateTime>();
                // Works on a sorted copy, so DaysOfMonth keeps its own order.
                List<int> lsDaysInMonth = new List<int>(DaysOfMonth);
                lsDaysInMonth.Sort();

                // The month's length is appended and the sentinel removed, and the range check
                // below drops anything larger. For example, {31, 15, Last} in February 2023
                // becomes 15, 31, 28 and ends as the 15th and 28th, still ascending. Days beyond
                // the month, such as 31 in April, are skipped rather than moved. A day equal to
                // the month's length together with Last yields that date twice.
                if (lsDaysInMonth.Contains(LASTDAY))
                {
                    lsDaysInMonth.Add(daysInMonth);
                    lsDaysInMonth.Remove(LASTDAY);
                }

                foreach (int day in lsDaysInMonth)
                {
                    if (day >= 1 && day <= daysInMonth)
                    {
                        lsValidDays.Add(new DateTime(year, month, day).Add(timeOfDay));
                    }
                }

                return lsValidDays;
            }

            public override string ToString()
            {
                List<int> lsDays = new List<int>(this.DaysOfMonth);
                // Sorting puts LASTDAY (-1) first, so "Last" leads the text; the word becomes
                // "days" only when there is more than one entry.
                lsDays.Sort();

                List<string> lsStrDays = new List<string>();
                for (int i = 0; i < lsDays.Count; i++)
                {
                    if (lsDays[i] == LASTDAY)
                        lsStrDays.Add("Last");
                    else
                        lsStrDays.Add(ScheduleUtils.ConvertToOrdinal(lsDays[i]));
                }

                string str = "";
                str = ScheduleUtils.JoinString(lsStrDays);
                str += " day";
                if (lsStrDays.Count > 1)
                    str += "s";
                return str;
            }
        }

        [Serializable]
        public class ScheduleByWeekParameters : MonthScheduleParameters
        {
            private WeeksOfMonth _weeks = WeeksOfMonth.None;
            private DaysOfWeek _days = DaysOfWeek.Unspecified;
            private List<int> _lsDaysOfWeek = null;
            private List<int> _lsWeeksOfMonth = null;

            /// <summary>
            /// This constructor sets the flags directly, so the derived week and weekday lists stay
            /// null until the Weeks and Days setters run, and GetValidDays needs those lists.
            /// </summary>
            public ScheduleByWeekParameters()
            {
                this._weeks = WeeksOfMonth.None;
                this._days = DaysOfWeek.Unspecified;
            }

            public ScheduleByWeekParameters(WeeksOfMonth weeks, DaysOfWeek days)
            {
                this.Weeks = weeks;
                this.Days = days;
            }

            public static bool TryParse(string expression, out ScheduleByWeekParameters schedByWeekParams)
            {
                schedByWeekParams = null;
                if (string.IsNullOrEmpty(expression))
                    return false;

                expression = expression.Trim();
                // The first pattern checks for week words followed by weekday names. The other two
                // collect every week word and every weekday separately, so "First and Third Monday
                // and Friday" gives First|Third and Monday|Friday.
                string strWeekDayExp = @"((First|Second|Third|Fourth|Last)(,\s*|\s+and\s+|\s+)?)+((Sunday|Monday|Tuesday|Wednesday|Thursday|Friday|Saturday)(,\s*|\s+and\s+)?)+";
                string strWeekExp = @"(?<week>First|Second|Third|Fourth|Last)(,\s|\s+and\s+)?";
                string strDayExp = @"(?<day>Sunday|Monday|Tuesday|Wednesday|Thursday|Friday|Saturday)(,\s*|\s+and\s+)?";

                if (!Regex.IsMatch(expression, strWeekDayExp, RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline))
                    return false;

                var lsWeekRes = Regex.Matches(expression, strWeekExp, RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline);
                var lsDayRes = Regex.Matches(expression, strDayExp, RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline);

                if (lsWeekRes.Count > 0 && lsDayRes.Count > 0)
                {
                    schedByWeekParams = new ScheduleByWeekParameters();
                    WeeksOfMonth weeksOfMonth = WeeksOfMonth.None;
                    DaysOfWeek daysOfWeek = DaysOfWeek.Unspecified;

                    foreach (var wr in lsWeekRes)
                    {
                        string strWeek = ((Match)wr).Groups["week"].Value;
                        // Enum.Parse ignores case, in line with the case-insensitive patterns.
                        weeksOfMonth |= (WeeksOfMonth)Enum.Parse(typeof(WeeksOfMonth), strWeek, true);
                    }

                    foreach (var wr in lsDayRes)
                    {
                        string strDay = ((Match)wr).Groups["day"].Value;
                        daysOfWeek |= (DaysOfWeek)Enum.Parse(typeof(DaysOfWeek), strDay, true);
                    }

                    schedByWeekParams.Weeks = weeksOfMonth;
                    schedByWeekParams.Days = daysOfWeek;
                    return true;
                }

                return false;
            }

            public override bool IsValid
            {
                get
                {
                    // Both masks must be non-empty, because either one alone selects no dates.
                    return (int)Days != 0 && (int)Weeks != 0;
                }
            }

            public WeeksOfMonth Weeks
            {
                get { return _weeks; }
                set
                {
                    _weeks = value;
                    _lsWeeksOfMonth = new List<int>();
                    // Only the lowest four bits become week numbers 1 to 4. The Last flag is not
                    // listed here; GetValidDays tests it against Weeks directly.
                    for (int i = 1; i <= 4; i++)
                    {
                        var n = (WeeksOfMonth)(int)(Math.Pow(2, (i - 1)));

                        if ((value & n) == n)
                        {
                            _lsWeeksOfMonth.Add(i);
                        }
                    }
                }
            }

            public DaysOfWeek Days
            {
                get { return _days; }
                set
                {
                    _days = value;
                    _lsDaysOfWeek = new List<int>();

                    // Bit i becomes the number i, which GetDayOfWeekOccurrencesInMonth compares
                    // with (int)DayOfWeek, where Sunday is 0 and Saturday is 6.
                    for (int i = 0; i <= 6; i++)
                    {
                        DaysOfWeek n = (DaysOfWeek)(int)Math.Pow(2, i);

                        if ((value & n) == n)
                        {
                            _lsDaysOfWeek.Add(i);
                        }
                    }
                }
            }

            public override List<DateTime> GetValidDays(int year, int month, TimeSpan timeOfDay)
            {
                List<int> lsWeeks = new List<int>(this._lsWeeksOfMonth);
                List<DateTime> lsDays = new List<DateTime>();

                // Every weekday occurs at least four times in any month, so each requested weekday
                // has a key and weeks 1 to 4 always exist.
                var lsDOWs = GetDayOfWeekOccurrencesInMonth(year, month, this._lsDaysOfWeek);

                foreach (var dow in _lsDaysOfWeek)
                {
                    foreach (var week in lsWeeks)
                    {
                        if (week <= lsDOWs[dow].Count)
                        {
                            lsDays.Add(lsDOWs[dow][week - 1].Date.Add(timeOfDay));
                        }
                    }

                    // Last takes the final occurrence, which may be the fourth or the fifth.
                    // Mondays in May 2023 fall on the 1st, 8th, 15th, 22nd and 29th, so Last gives
                    // the 29th. When Fourth and Last are both set and the month has only four such
                    // weekdays, the same date is added twice.
                    if ((Weeks & WeeksOfMonth.Last) == WeeksOfMonth.Last)
                    {
                        lsDays.Add(lsDOWs[dow][lsDOWs[dow].Count - 1].Date.Add(timeOfDay));
                    }
                }

                // Dates are collected one weekday at a time, so sorting is needed to make them
                // ascending.
                lsDays.Sort();
                return lsDays;
            }

            public Dictionary<int, List<DateTime>> GetDayOfWeekOccurrencesInMonth(int year, int month, List<int> daysOfWeek)
            {
                int nDays = DateTime.DaysInMonth(year, month);
                var lsWeekOccurrences = new Dictionary<int, List<DateTime>>();
                for (int day = 1; day <= nDays; day++)
                {
                    var dt = new DateTime(year, month, day);
                    foreach (var dow in daysOfWeek)
                    {
                        if ((int)(dt.DayOfWeek) == dow)
                        {
                            if (!lsWeekOccurrences.ContainsKey(dow))
                                lsWeekOccurrences.Add(dow, new List<DateTime>());

                            lsWeekOccurrences[dow].Add(dt);
                        }
                    }
                }

                return lsWeekOccurrences;
            }

            public override string ToString()
            {
                string strWeekPrefix = ScheduleUtils.EnumValueToString(this.Weeks);
                string strDay = ScheduleUtils.EnumValueToString(Days);
                // Writes "<weeks>, <days>", using ScheduleUtils.EnumValueToString for both masks.
                return strWeekPrefix + ", " + strDay;
            }
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            bool bNeedToParseNextMonth = false;
            // No months or unusable parameters means the schedule never occurs; so does a day list
            // that none of the months holds even at its longest (2000 is a leap year).
            if (_lsMonths == null || _lsMonths.Count == 0 || Parameters == null || !Parameters.IsValid
                || !_lsMonths.Any(m => Parameters.GetValidDays(2000, m, TimeSpan.Zero).Count > 0))
                return null;

            // Candidates in baseTime's month carry the start's time of day and are scanned in
            // ascending order. A date on baseTime's own day counts when its time is not earlier; a
            // later date is returned at once, with the time zone's offset for that day.
            if (_lsMonths.Contains(baseTime.Month))
            {
                var lsValidDays = this.Parameters.GetValidDays(baseTime.Year, baseTime.Month, StartsInternal.TimeOfDay);
                foreach (var day in lsValidDays)
                {
                    if (day.Date == baseTime.Date && day.TimeOfDay >= baseTime.TimeOfDay)
                    {
                        var offsetDay = ScheduleUtils.GetDate(baseTime);
                        var dt = offsetDay.Add(this.StartsInternal.TimeOfDay);
                        // An exact hit on baseTime is skipped only on the first, non-recursive
                        // call, by searching again one second later.
                        if (!bIsRecursive && dt == baseTime)
                            return GetNextOccurrenceInternal(dt.AddSeconds(1), endTime, true);
                        else
                            return dt;

                    }
                    else if (day.Date > baseTime.Date)
                    {
                        return new DateTimeOffset(day, TimeZone.GetUtcOffset(day));
                    }
                }

                // Didn't find it in this month. Switch to the next month.
                bNeedToParseNextMonth = true;
            }
            else
            {
                bNeedToParseNextMonth = true;
            }

            if (bNeedToParseNextMonth)
            {
                // The first listed month after baseTime's month in the same year is searched from
                // its first day, and because the list is ascending it is the nearest one. If there
                // is none, the search restarts at January 1 of the next year and moves on again if
                // January is not listed. The guard above makes this end: a schedule on February 29
                // only, searched from March 2023, goes to January 2024 and then to February 29,
                // 2024.
                foreach (int nmonth in _lsMonths)
                {
                    if (nmonth > baseTime.Month)
                    {
                        return GetNextOccurrenceInternal(ScheduleUtils.CreateDate(baseTime.Year, nmonth, 1, TimeZone), endTime, true);
                    }
                }

                // Not found still, must be next year.
                return GetNextOccurrenceInternal(ScheduleUtils.CreateDate(baseTime.Year + 1, 1, 1, TimeZone), endTime, true);
            }

            return DateTimeOffset.MaxValue;
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;
            MonthlySchedule scheduleMonthly = null;
            if (MonthlySchedule.TryParse(expression, out scheduleMonthly))
            {
                schedule = scheduleMonthly;
                return true;
            }

            return false;
        }

        public static bool TryParse(string expression, out MonthlySchedule schedule)
        {
            schedule = null;
            if (string.IsNullOrEmpty(expression))
                return false;

            string strMonthListExp = @"(?<month>January|February|March|April|May|June|July|August|September|October|November|December)(,\s*|\s+and\s+)?";
            // The lazy prefix stops at the first " of " followed by a month name, so "Fourth
            // Thursday of November" gives the parameter text "Fourth Thursday".
            string strExp = @"(?<paramExpression>.+?) of " + strMonthListExp;
            RegexOptions options = RegexOptions.Singleline | RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase;
            var match = Regex.Match(expression, strExp, options);

            if (match.Success)
            {
                // Month names are collected from the whole expression and OR'ed into one mask, so
                // "1st and 15th days of January and July" selects both months.
                var matchesMonths = Regex.Matches(expression, strMonthListExp, options);
                if (matchesMonths.Count > 0)
                {
                    schedule = new MonthlySchedule();
                    MonthsOfYear months = MonthsOfYear.None;

                    foreach (var dr in matchesMonths)
                    {
                        string strValue = ((Match)dr).Groups["month"].Value;
                        months |= (MonthsOfYear)Enum.Parse(typeof(MonthsOfYear), strValue, true);
                    }

                    schedule.Months = months;
                    string paramExp = match.Groups["paramExpression"].Value;
                    ScheduleByWeekParameters schedByWeekParams = null;
                    ScheduleByDaysOfMonthParameters schedByDaysOfMonth = null;
                    // The week form is tried first. Text it rejects falls through to the
                    // day-of-month form, and if neither accepts it the whole parse fails with a
                    // null schedule.
                    if (ScheduleByWeekParameters.TryParse(paramExp, out schedByWeekParams))
                    {
                        schedule.Parameters = schedByWeekParams;
                    }
                    else if (MonthlySchedule.ScheduleByDaysOfMonthParameters.TryParse(paramExp, out schedByDaysOfMonth))
                    {
                        schedule.Parameters = schedByDaysOfMonth;
                    }
                    else
                    {
                        schedule = null;
                        return false;
                    }
                }
                return true;
            }
            return false;
        }

        public override string ToString()
        {
            string strValue = string.Empty;
            // Both parameter kinds share the "<parameters> of <months>" form; a null parameter, or
            // one of any other type, gives an empty string.
            if (this.Parameters != null)
            {
                if (this.Parameters is ScheduleByWeekParameters)
                {
                    strValue = this.Parameters.ToString() + " of " + ScheduleUtils.EnumValueToString(this.Months);
                }
                else if (this.Parameters is ScheduleByDaysOfMonthParameters)
                {
                    strValue = this.Parameters.ToString() + " of " + ScheduleUtils.EnumValueToString(this.Months);
                }
            }
            return strValue;
        }
    }

    public class MonthlyScheduleParametersJsonConverter : CustomBaseTypeConverter<MonthlySchedule.MonthScheduleParameters>
    {
        /// <summary>
        /// Keys are the short class names that GetTypeKey writes, and any other key returns null,
        /// so renaming either parameter class needs a matching change here.
        /// </summary>
        protected override Type CreateType(string key)
        {
            switch (key)
            {
                case "ScheduleByDaysOfMonthParameters":
                    return typeof(MonthlySchedule.ScheduleByDaysOfMonthParameters);
                case "ScheduleByWeekParameters":
                    return typeof(MonthlySchedule.ScheduleByWeekParameters);
                default:
                    return null;
            }
        }

        protected override string GetTypeKey(MonthlySchedule.MonthScheduleParameters value)
        {
            return value.GetType().Name;
        }
    }
}
