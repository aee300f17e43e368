/*
 * Converts ISchedule to and from JSON using the schedule's ScheduleType name as the type key. On
 * read, the key is mapped back to a concrete class found by scanning this assembly for
 * ScheduleBase subclasses that carry ScheduleInfoAttribute.
 */
using Elvetix.Core.Json;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.Scheduler
{
    public class ScheduleJsonConverter : CustomBaseTypeConverter<ISchedule>
    {
        private static Dictionary<ScheduleType, Type> _scheduleTypes;

        protected override string GetTypeKey(ISchedule value)
        {
            return value.ScheduleType.ToString();
        }

        protected override Type CreateType(string key)
        {
            // The key is parsed case-insensitively; a name that is not a ScheduleType member makes
            // Enum.Parse throw, while a known name with no tagged class yields null.
            ScheduleType type = (ScheduleType)Enum.Parse(typeof(ScheduleType), key, true);
            return GetScheduleType(type);
        }

        private Type GetScheduleType(ScheduleType scheduleType)
        {
            // The map is built once, on the first lookup, and kept in a static field for later
            // calls. Two classes tagged with the same ScheduleType would make Dictionary.Add
            // throw.
            if (_scheduleTypes == null)
            {
                var candidateTypes = from t in GetType().Assembly.GetTypes() where typeof(ScheduleBase).IsAssignableFrom(t) select t;

                _scheduleTypes = new Dictionary<ScheduleType, Type>();

                foreach (var item in candidateTypes)
                {
                    ScheduleInfoAttribute schedInfo = ScheduleInfoAttribute.GetScheduleInfo(item);

                    if (schedInfo != null)
                    {
                        _scheduleTypes.Add(schedInfo.SchedType, item);
                    }
                }
            }

            if (_scheduleTypes.ContainsKey(scheduleType))
                return _scheduleTypes[scheduleType];

            return null;
        }
    }
}
