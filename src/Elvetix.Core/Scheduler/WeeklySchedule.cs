/*
 * A schedule that fires on selected weekdays every N weeks, at the time of day taken from Starts.
 * Setting the DaysOfWeek flags, directly or through SetDayOfWeek, also rebuilds an ascending list
 * of day numbers (Sunday = 0) that the occurrence search walks. GetNextOccurrence overrides the
 * base pipeline so that a base earlier than Starts searches from one tick before Starts.
 * GetNextOccurrenceInternal counts calendar weeks since Starts to decide whether the base's week
 * is active; if not, it jumps to the next active week and picks the first listed day that passes
 * its time checks. ToString and TryParse share the text form "Every 2 weeks on Monday and Friday".
 */
using System;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using System.Globalization;

namespace Elvetix.Core.Scheduler
{
    [Serializable]
    [ScheduleInfo(ScheduleType.Weekly)]
    public class WeeklySchedule : ScheduleBase
    {
        /// <summary>
        /// Day numbers in ascending order; the search uses Last() as the latest selected weekday.
        /// </summary>
        private List<int> _lsDaysOfWeek;
        private DaysOfWeek _daysOfWeek;

        internal CultureInfo _culture;

        #region Private / Protected Methods

        /// <summary>
        /// Constructor.
        /// </summary>
        public WeeklySchedule()
        {
        }

        public WeeklySchedule(DaysOfWeek daysOfWeek, int weeks)
        {
            DaysOfWeek = daysOfWeek;
            Weeks = weeks;
        }

        /// <summary>
        /// A value of 1 means every week.
        /// </summary>
        private int _weeks = 1;

        [JsonProperty(ItemTypeNameHandling = TypeNameHandling.All)]
        public int Weeks
        {
            get { return _weeks; }
            set
            {
                // Zero and negative values throw, so a WeeklySchedule always fires on at least a
                // one-week cycle.
                if (value <= 0)
                    throw new ArgumentException("value", "You must specify a number of weeks >= 1.");

                _weeks = value;
            }
        }

        public void SetDayOfWeek(params DayOfWeek[] days)
        {
            var value = DaysOfWeek.Unspecified;

            foreach (var d in days)
            {
                // DayOfWeek n is turned into the value 2^n (Sunday 1, Monday 2, Saturday 64), the
                // same mapping DaysOfWeekEquals checks. With no arguments the result stays
                // Unspecified.
                value |= (DaysOfWeek)Math.Pow(2, (int)d);
            }

            DaysOfWeek = value;
        }

        [JsonProperty(ItemTypeNameHandling = TypeNameHandling.All)]
        public DaysOfWeek DaysOfWeek
        {
            get { return _daysOfWeek; }
            set
            {
                _daysOfWeek = value;

                // cache days of week
                _lsDaysOfWeek = new List<int>();
                // The flags are tested from Sunday to Saturday so that the cached list comes out
                // ascending.
                if ((value & DaysOfWeek.Sunday) == DaysOfWeek.Sunday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Sunday);
                if ((value & DaysOfWeek.Monday) == DaysOfWeek.Monday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Monday);
                if ((value & DaysOfWeek.Tuesday) == DaysOfWeek.Tuesday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Tuesday);
                if ((value & DaysOfWeek.Wednesday) == DaysOfWeek.Wednesday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Wednesday);
                if ((value & DaysOfWeek.Thursday) == DaysOfWeek.Thursday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Thursday);
                if ((value & DaysOfWeek.Friday) == DaysOfWeek.Friday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Friday);
                if ((value & DaysOfWeek.Saturday) == DaysOfWeek.Saturday)
                    _lsDaysOfWeek.Add((int)DayOfWeek.Saturday);
            }
        }

        public static bool DaysOfWeekEquals(DaysOfWeek dow, DayOfWeek ndow)
        {
            // Returns true only when dow is exactly the single flag for ndow; a combined value
            // such as Monday plus Friday never matches.
            if ((int)dow == Math.Pow(2, (int)ndow))
                return true;

            return false;
        }

        private DayOfWeek GetFirstDayOfWeek()
        {
            return ScheduleUtils.GetFirstDayOfWeek(Culture);
        }

        private DayOfWeek GetLastDayOfWeek()
        {
            return ScheduleUtils.GetLastDayOfWeek(Culture);
        }

        #endregion Private / Protected Methods

        /// <summary>
        /// Provides the next occurence of the schedule after baseTime.
        /// </summary>
        /// <param name="baseTime">The date/time to check for the occurrence to occur after.</param>
        /// <param name="endTime">End time to check for occurrence to occur before</param>
        /// <returns>A nullable DateTimeOffset representing the next occurrence. NULL indicates that there are no
        /// more occurrences.</returns>
        public override DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            baseTime = AdjustTime(baseTime);
            endTime = AdjustTime(endTime);

            DateTimeOffset? occurrence;

            // A base before the start searches from one tick earlier with the recursive flag set,
            // which accepts results at or after that point, so an occurrence exactly at Starts is
            // returned.
            if (baseTime < StartsInternal)
            {
                occurrence = GetNextOccurrenceInternal(StartsInternal.AddTicks(-1), endTime, true);
            }
            else
            {
                occurrence = GetNextOccurrenceInternal(baseTime, endTime, false);
            }

            occurrence = GetAdjustedEndTime(occurrence);

            if (occurrence < baseTime)
            {
                occurrence = null;
            }

            return occurrence;
        }

        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive)
        {
            if (DaysOfWeek == DaysOfWeek.Unspecified)
            {
                return null;
            }

            // get total weeks
            int totalWeeks = ScheduleUtils.CalculateNumberOfCalendarWeeks(StartsInternal.DateTime, baseTime.DateTime, Culture) - 1;

            bool bMoveOn = false;
            DateTimeOffset? occurrence;

            DateTimeOffset firstDayInStartWeek = baseTime;

            // does expression apply to this week?
            if (totalWeeks % Weeks == 0)
            {
                // The base falls after the last selected weekday, so nothing is left in this week.
                if ((int)baseTime.DayOfWeek > _lsDaysOfWeek.Last())
                {
                    bMoveOn = true;
                }

                // is the base time the next occurrence?
                else if (_lsDaysOfWeek.Contains((int)baseTime.DayOfWeek))
                {
                    // On a selected day not yet past the start's time of day, the occurrence is
                    // that day at the start's time. For example, with a 09:00 start time, a Monday
                    // 08:00 base gives Monday 09:00.
                    if (baseTime.TimeOfDay <= StartsInternal.TimeOfDay)
                    {
                        occurrence = baseTime - baseTime.TimeOfDay + StartsInternal.TimeOfDay;

                        if (baseTime == occurrence)
                        {
                            // When the base is exactly an occurrence, the search retries from one
                            // minute later so the same instant is not returned again; this is what
                            // lets GetNextOccurrences move forward.
                            return GetNextOccurrenceInternal(occurrence.Value.AddMinutes(1), endTime, true);
                        }

                        return occurrence;
                    }
                    else
                    {
                        // On a selected day already past the start's time, the search moves on if
                        // the day is the culture's last weekday or the last selected day.
                        if (baseTime.DayOfWeek == GetLastDayOfWeek() || (int)baseTime.DayOfWeek >= _lsDaysOfWeek.Last())
                            bMoveOn = true;
                    }
                }
            }
            else
            {
                bMoveOn = true;
            }

            if (bMoveOn)
            {
                // move to next week and format
                firstDayInStartWeek = ScheduleUtils.GetDate(ScheduleUtils.GetBeginningOfWeek(StartsInternal.AddDays((totalWeeks + Weeks - totalWeeks % Weeks) * 7)));
            }

            // calculate first day in move on week
            firstDayInStartWeek = ScheduleUtils.GetDate(firstDayInStartWeek);

            // set to days start time
            firstDayInStartWeek = firstDayInStartWeek.Add(StartsInternal.TimeOfDay);

            // find next day
            occurrence = DateTimeOffset.MaxValue;
            foreach (var day in _lsDaysOfWeek)
            {
                // Places each selected weekday in the same week as the anchor. Weekdays before the
                // anchor's own weekday are skipped; a non-recursive call needs a result strictly
                // after the base, while a recursive call also accepts one equal to it.
                occurrence = firstDayInStartWeek.AddDays(day - (int)firstDayInStartWeek.DayOfWeek);

                // if day of week is after base time
                if (day >= (int)firstDayInStartWeek.DayOfWeek)
                {
                    // if is recursive call (ie call by self), or if is getting first occurence of the day
                    // and occurence equal to base time
                    if (bIsRecursive == true && occurrence >= baseTime)
                    {
                        // do nothing
                    }
                    // if is not a recursive call and occurence is after base time
                    else if (bIsRecursive == false && occurrence > baseTime)
                    {
                        // continue
                    }
                    else
                    {
                        continue;
                    }

                    // get utc offset
                    var offset = TimeZone.GetUtcOffset(occurrence.Value.DateTime);
                    // express occurrence in proper time zone
                    occurrence = new DateTimeOffset(occurrence.Value.DateTime, offset);

                    return occurrence;
                }
            }

            return null;
        }

        public override string ToString()
        {
            string days = ScheduleUtils.EnumValueToString(DaysOfWeek);

            // Weeks = 2 with Monday and Friday gives "Every 2 weeks on Monday and Friday"; Weeks =
            // 1 gives "Every 1 week on …".
            return string.Format("Every {0} week{1} on {2}", Weeks, Weeks > 1 ? "s" : string.Empty, days);
        }

        public static bool TryParse(string expression, out ISchedule schedule)
        {
            schedule = null;

            WeeklySchedule tSchedule = null;
            // The typed overload does the parsing; this one only widens the result to ISchedule.
            if (TryParse(expression, out tSchedule))
            {
                schedule = tSchedule;
                return true;
            }

            return false;
        }

        public static bool TryParse(string value, out WeeklySchedule schedule)
        {
            schedule = null;

            if (string.IsNullOrEmpty(value)) { return false; }

            // None of these patterns is anchored: IsMatch succeeds if the phrase appears anywhere,
            // and dayExp collects weekday names from the whole string, not just from the matched
            // phrase.
            string toMatch = "Every \\d+ weeks? on ((Sunday|Monday|Tuesday|Wednesday|Thursday|Friday|Saturday)(,\\s*|\\s+and\\s+)?)+";
            string weekExp = "Every (?<week>\\d+) weeks? on";
            string dayExp = "(?<day>Sunday|Monday|Tuesday|Wednesday|Thursday|Friday|Saturday)(,\\s*|\\s+and\\s+)?";

            // IgnoreCase lets "every 2 WEEKS on monday" through, and ExplicitCapture keeps only
            // the named groups.
            var opts = RegexOptions.ExplicitCapture | RegexOptions.IgnoreCase | RegexOptions.Singleline;

            if (!Regex.IsMatch(value, toMatch, opts))
            {
                schedule = null;
                return false;
            }

            Match weekMatch = Regex.Match(value, weekExp, opts);
            MatchCollection dayMatches = Regex.Matches(value, dayExp, opts);

            int weeks;
            DaysOfWeek dow = DaysOfWeek.Unspecified;

            if (weekMatch.Success)
            {
                // More digits than fit in an int make Convert.ToInt32 throw an OverflowException
                // instead of returning false.
                weeks = Convert.ToInt32(weekMatch.Groups["week"].Value);
            }
            else
            {
                return false;
            }

            if (dayMatches.Count > 0)
            {
                foreach (Match dayMatch in dayMatches)
                {
                    string d = dayMatch.Groups["day"].Value;
                    // Each name is parsed case-insensitively into its DaysOfWeek member and OR-ed
                    // in, so a repeated day leaves the flags unchanged.
                    dow |= (DaysOfWeek)Enum.Parse(typeof(DaysOfWeek), d, true);
                }
            }
            else
            {
                return false;
            }

            // A week count of 0 is refused here, as the Weeks setter would throw.
            if (weeks <= 0) { return false; }

            schedule = new WeeklySchedule(dow, weeks);

            return true;
        }
    }
}
