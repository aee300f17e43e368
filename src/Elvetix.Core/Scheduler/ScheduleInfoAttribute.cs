/*
 * Tags a schedule class with its ScheduleType. GetScheduleInfo reads the tag back, checking only
 * attributes declared on that exact class (inherit false), and returns null when there is none.
 */
using System;

namespace Elvetix.Core.Scheduler
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class ScheduleInfoAttribute : Attribute
    {
        public ScheduleInfoAttribute()
        {
        }

        public ScheduleInfoAttribute(ScheduleType schedType)
            : this()
        {
            SchedType = schedType;
        }

        public ScheduleType SchedType { get; set; }

        public static ScheduleInfoAttribute GetScheduleInfo(Type type)
        {
            var attrs = type.GetCustomAttributes(typeof(ScheduleInfoAttribute), false);

            if (attrs == null || attrs.Length == 0)
                return null;

            return (ScheduleInfoAttribute)attrs[0];
        }
    }
}
