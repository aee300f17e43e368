/*
 * Carries the inputs for building business-day calendar entries: a start and end date and a list
 * of weekday schedules. Each schedule is a weekday with a start and an end time, sent through data
 * contracts.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Calendar
{
    [DataContract]
    public class CalendarBuilderBusinessDayParameters
    {
        [DataMember]
        public BusinessDaySchedule[] BusinessDays { get; set; }
        [DataMember]
        public DateTime StartDate { get; set; }
        [DataMember]
        public DateTime EndDate { get; set; }
    }

    [DataContract]
    public class BusinessDaySchedule
    {
        [DataMember]
        public DayOfWeek DayOfWeek { get; set; }
        [DataMember]
        public TimeSpan StartTime { get; set; }
        [DataMember]
        public TimeSpan EndTime { get; set; }
    }
}
