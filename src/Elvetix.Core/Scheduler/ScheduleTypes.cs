using System;

namespace Elvetix.Core.Scheduler
{
    /// <summary>A schedule: when it starts and ends and the next time it occurs.</summary>
    public interface ISchedule
    {
        DateTimeOffset Starts { get; set; }
        DateTimeOffset? Ends { get; set; }
        TimeZoneInfo TimeZone { get; set; }
        ScheduleType ScheduleType { get; }
        DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime);
        DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime, DateTimeOffset endTime);
    }

    public enum ScheduleType
    {
        None = 0,
        OneTime,
        Interval,
        Daily,
        Weekly,
        Monthly,
        NearestWeekday,
        Cron
    }

    /// <summary>Bit n is DayOfWeek n: Sunday is 1, Saturday 64.</summary>
    [Flags]
    public enum DaysOfWeek
    {
        Unspecified = 0,
        Sunday = 1 << 0,
        Monday = 1 << 1,
        Tuesday = 1 << 2,
        Wednesday = 1 << 3,
        Thursday = 1 << 4,
        Friday = 1 << 5,
        Saturday = 1 << 6
    }

    /// <summary>Bits 0 to 3 are the first to fourth week; Last is the last one of the month.</summary>
    [Flags]
    public enum WeeksOfMonth
    {
        None = 0,
        First = 1 << 0,
        Second = 1 << 1,
        Third = 1 << 2,
        Fourth = 1 << 3,
        Last = 1 << 4
    }

    /// <summary>Bit n is month n + 1.</summary>
    [Flags]
    public enum MonthsOfYear
    {
        None = 0,
        January = 1 << 0,
        February = 1 << 1,
        March = 1 << 2,
        April = 1 << 3,
        May = 1 << 4,
        June = 1 << 5,
        July = 1 << 6,
        August = 1 << 7,
        September = 1 << 8,
        October = 1 << 9,
        November = 1 << 10,
        December = 1 << 11
    }

    public enum Holiday
    {
        NewYears,
        MartinLutherKingJrDay,
        WashingtonsBirthday,
        MemorialDay,
        IndependenceDay,
        LaborDay,
        ColumbusDay,
        VeteransDay,
        ThanksgivingDay,
        DayAfterThanksgiving,
        ChristmasDay
    }
}

namespace Elvetix.Core.JobScheduler
{
    public enum ElvetixSchedulerJobType
    {
        ProfileScheduler,
        AfterActionScheduler
    }
}
