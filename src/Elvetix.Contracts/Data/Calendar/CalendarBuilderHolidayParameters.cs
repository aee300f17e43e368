/*
 * Carries the holidays and the year span used to build holiday calendar entries; each holiday says
 * whether it is observed on the nearest weekday.
 */
using System;
using System.Runtime.Serialization;

using Elvetix.Core.Scheduler;
namespace Elvetix.Contracts.Data.Calendar
{
    [DataContract]
    public class CalendarBuilderHolidayParameters
    {

        public CalendarBuilderHolidayParameters()
        {
            // DataContractSerializer does not run constructors, so these defaults, taken from the
            // local clock, apply only to instances created in code.
            YearStart = DateTime.Now.Year;
            // YearEnd defaults to one more than YearStart.
            YearEnd = YearStart + 1;
        }

        [DataMember]
        public HolidaySchedule[] Holidays { get; set; }

        [DataMember]
        public int YearStart { get; set; }
        [DataMember]
        public int YearEnd { get; set; }

    }

    [DataContract]
    public class HolidaySchedule
    {
        [DataMember]
        public Holiday Holiday { get; set; }
        [DataMember]
        public bool ObserveOnNearestWeekday { get; set; }
    }
}
