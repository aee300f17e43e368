using System;
using Elvetix.Core.Scheduler;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class ScheduleTypeTests
    {
        private static readonly DateTimeOffset Start = new DateTimeOffset(2024, 1, 1, 9, 0, 0, TimeSpan.Zero); // a Monday

        private static ISchedule Utc(ISchedule s, DateTimeOffset? starts = null)
        {
            s.TimeZone = TimeZoneInfo.Utc;
            s.Starts = starts ?? Start;
            return s;
        }

        [Fact]
        public void EachScheduleTypeGivesItsNextOccurrenceAndReadsBackItsText()
        {
            var wednesday = new DateTimeOffset(2024, 1, 10, 12, 0, 0, TimeSpan.Zero);
            Func<ISchedule, DateTimeOffset?> next = s => s.GetNextOccurrence(wednesday);

            Assert.Equal(Start.AddDays(31).AddHours(-1), next(Utc(new OneTimeSchedule(), Start.AddDays(31).AddHours(-1))));
            Assert.Equal(wednesday.AddHours(1), next(Utc(new IntervalSchedule(TimeSpan.FromHours(5)))));
            // Asked before it starts, an interval schedule begins at its start.
            Assert.Equal(Start, Utc(new IntervalSchedule(TimeSpan.FromHours(5))).GetNextOccurrence(Start.AddHours(-12)));
            Assert.Equal(Start.AddDays(12), next(Utc(new DailySchedule(3))));
            // Every other week from the week of Jan 1: the week of Jan 8 is skipped, Jan 15 is next.
            var fortnightly = Utc(new WeeklySchedule(DaysOfWeek.Monday | DaysOfWeek.Friday, 2));
            Assert.Equal(Start.AddDays(14), next(fortnightly));
            Assert.Equal(Start.AddDays(14), Utc(new MonthlySchedule(MonthsOfYear.January | MonthsOfYear.March, 15, -1)).GetNextOccurrence(wednesday));
            // Feb 10 2024 is a Saturday: the nearest weekday is Friday the 9th.
            Assert.Equal(new DateTimeOffset(2024, 2, 9, 9, 0, 0, TimeSpan.Zero), next(new NearestWeekdaySchedule(Utc(new MonthlySchedule(MonthsOfYear.February, 10)))));
            // Asked on that Friday afternoon, the next one is Monday Feb 10 2025, not the Friday morning gone by.
            Assert.Equal(new DateTimeOffset(2025, 2, 10, 9, 0, 0, TimeSpan.Zero), new NearestWeekdaySchedule(Utc(new MonthlySchedule(MonthsOfYear.February, 10))).GetNextOccurrence(new DateTimeOffset(2024, 2, 9, 15, 0, 0, TimeSpan.Zero)));
            var both = (ScheduleCollection)Utc(new ScheduleCollection());
            both.Add(Utc(new DailySchedule(3)));
            both.Add(fortnightly);
            Assert.Equal(Start.AddDays(12), next(both));

            Assert.Equal("Every 2 weeks on Monday and Friday", fortnightly.ToString());
            Assert.True(ScheduleUtils.TryParse("Second Tuesday of February", out ISchedule parsed));
            Assert.Equal(new DateTimeOffset(2024, 2, 13, 9, 0, 0, TimeSpan.Zero), next(Utc(parsed)));
            Assert.True(ScheduleUtils.TryParse("Weekday closest to 10th day of February", out ISchedule closest));
            Assert.IsType<NearestWeekdaySchedule>(closest);
            Assert.Equal("Weekday closest to 10th day of February", closest.ToString());
        }
    }
}
