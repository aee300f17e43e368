using System;
using Elvetix.Core.Scheduler;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class ScheduleTests
    {
        [Fact]
        public void SchedulesGiveTheirNextOccurrence()
        {
            var saturday = new DateTimeOffset(2024, 1, 6, 10, 0, 0, TimeSpan.Zero);

            ISchedule mlkDay = HolidayHelper.GetHolidaySchedule(Holiday.MartinLutherKingJrDay);
            mlkDay.TimeZone = TimeZoneInfo.Utc;
            Assert.Equal(new DateTime(2024, 1, 15), mlkDay.GetNextOccurrence(saturday).Value.Date);

            // Asked on Thanksgiving Day itself, the day after is the next day, not a year later.
            ISchedule dayAfterThanksgiving = HolidayHelper.GetHolidaySchedule(Holiday.DayAfterThanksgiving);
            dayAfterThanksgiving.TimeZone = TimeZoneInfo.Utc;
            Assert.Equal(new DateTime(2024, 11, 29), dayAfterThanksgiving.GetNextOccurrence(new DateTimeOffset(2024, 11, 28, 10, 0, 0, TimeSpan.Zero)).Value.Date);

            Assert.True(ScheduleUtils.TryParse("30 9 * * 1-5", out ISchedule cron));
            Assert.Equal(ScheduleType.Cron, cron.ScheduleType);
            cron.TimeZone = TimeZoneInfo.Utc;
            Assert.Equal(new DateTimeOffset(2024, 1, 8, 9, 30, 0, TimeSpan.Zero), cron.GetNextOccurrence(saturday));

            // A monthly schedule gives its time in its own zone (UTC+2 here), not the machine's.
            var plusTwo = new DateTimeOffset(2024, 1, 1, 9, 0, 0, TimeSpan.FromHours(2));
            ISchedule monthly = new MonthlySchedule(MonthsOfYear.January, 15) { TimeZone = TimeZoneInfo.FindSystemTimeZoneById("Etc/GMT-2"), Starts = plusTwo };
            Assert.Equal(plusTwo.AddDays(14), monthly.GetNextOccurrence(saturday));
        }

        [Fact]
        public void SchedulesThatCanNeverOccurGiveNothing()
        {
            // April has no 31st, so the schedule never occurs.
            ISchedule april31 = new MonthlySchedule(MonthsOfYear.April, 31);
            april31.TimeZone = TimeZoneInfo.Utc;
            Assert.Null(april31.GetNextOccurrence(new DateTimeOffset(2024, 1, 6, 10, 0, 0, TimeSpan.Zero)));
            // Nor does one every 0 weeks: its text doesn't parse.
            Assert.False(WeeklySchedule.TryParse("Every 0 weeks on Monday", out WeeklySchedule weekly));
        }
    }
}
