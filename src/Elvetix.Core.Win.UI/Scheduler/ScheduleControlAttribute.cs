using System;
using Elvetix.Core.Scheduler;

namespace Elvetix.Core.Win.UI.Scheduler
{
    /// <summary>
    /// Names a schedule editing control and the kind of schedule it edits.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class ScheduleControlAttribute : Attribute
    {
        public string Name { get; set; }
        public ScheduleType ScheduleType { get; set; }
    }
}
