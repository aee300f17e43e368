using System;
using Elvetix.Core.Scheduler;
using Xunit;
using Xunit.Abstractions;

namespace Elvetix.Tests.Library
{
    public class ScheduleTypeTests
    {
        private readonly ITestOutputHelper _out;
        public ScheduleTypeTests(ITestOutputHelper o) { _out = o; }

        private static T Utc<T>(T s, DateTimeOffset starts) where T : ISchedule
        {
            s.TimeZone = TimeZoneInfo.Utc;
            s.Starts = starts;
            return s;
        }

        [Fact]
        public void EachScheduleTypeGivesItsNextOccurrence()
        {
            var start = new DateTimeOffset(2024, 1, 1, 9, 0, 0, TimeSpan.Zero); // Monday 09:00
            var baseTime = new DateTimeOffset(2024, 1, 10, 12, 0, 0, TimeSpan.Zero); // Wednesday noon
            Action<string, ISchedule> show = (n, s) => _out.WriteLine(n + ": " + s + " -> " + s.GetNextOccurrence(baseTime));

            show("once", Utc(new OneTimeSchedule(), new DateTimeOffset(2024, 2, 1, 8, 0, 0, TimeSpan.Zero)));
            show("interval", Utc(new IntervalSchedule(TimeSpan.FromHours(5)), start));
            show("daily", Utc(new DailySchedule(3), start));
            show("weekly", Utc(new WeeklySchedule(DaysOfWeek.Monday | DaysOfWeek.Friday, 2), start));
            show("monthlyDays", Utc(new MonthlySchedule(MonthsOfYear.January | MonthsOfYear.March, 15, -1), start));
            show("monthlyWeek", Utc(new MonthlySchedule(MonthsOfYear.February, WeeksOfMonth.Second, DaysOfWeek.Tuesday), start));
            show("nearest", new NearestWeekdaySchedule(Utc(new MonthlySchedule(MonthsOfYear.February, 10), start)));
            var coll = Utc(new ScheduleCollection { Utc(new DailySchedule(3), start), Utc(new OneTimeSchedule(), baseTime.AddHours(1)) }, start);
            show("coll", coll);
            foreach (var text in new[] { "Once", "01:30:00", "Everyday", "Every 3 days", "Every 2 weeks on Monday and Friday", "15th and Last days of January and March", "Second Tuesday of February", "Weekday closest to 10th day of February", "0 6 * * 0" })
            {
                ISchedule s;
                _out.WriteLine(text + " parses " + ScheduleUtils.TryParse(text, out s) + " " + (s == null ? "" : s.GetType().Name + " " + s));
            }
        }
    }
}
