/*
 * Abstract base for schedules that keeps Starts, an optional Ends, and an optional time-zone id
 * and culture LCID as serialized data members. The zone and culture are resolved on demand and
 * fall back to the local zone and the current culture. GetNextOccurrence is the shared pipeline:
 * it converts its inputs into the schedule's zone, raises the base up to the start, asks the
 * subclass's GetNextOccurrenceInternal for a result, then drops any result after Ends or before
 * the base. GetNextOccurrences walks forward by feeding each result back in as the next base.
 * Equality compares the ToString text, Starts and Ends.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using System.Runtime.Serialization;
using System.Globalization;

namespace Elvetix.Core.Scheduler
{
    [DataContract]
    [Serializable]
    public abstract class ScheduleBase : ISchedule
    {
        /// <summary>
        /// Subclasses receive times that are already in the schedule's zone. The two-argument
        /// overload below always passes false for bIsRecursive.
        /// </summary>
        protected abstract DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime, bool bIsRecursive);

        /// <summary>
        /// The zone is kept as an id string so that it serializes; null means TimeZoneInfo.Local.
        /// </summary>
        [DataMember(Name = "TimeZoneId")]
        protected string TimeZoneId { get; set; }

        [DataMember(Name = "CultureId")]
        protected int? CultureId { get; set; }

        [DataMember]
        public DateTimeOffset Starts { get; set; }

        [DataMember]
        public DateTimeOffset? Ends { get; set; }

        /// <summary>
        /// Constructor.
        /// </summary>
        public ScheduleBase()
        {
            TimeZoneId = null;
            CultureId = null;
        }

        public ScheduleType ScheduleType
        {
            get
            {
                // The type is read from the ScheduleInfoAttribute on the concrete runtime class; a
                // class without the attribute reports ScheduleType.None.
                var attr = SharedUtils.GetSingleAttribute<ScheduleInfoAttribute>(GetType());

                return attr != null ? attr.SchedType : ScheduleType.None;
            }
        }

        public virtual TimeZoneInfo TimeZone
        {
            get
            {
                // FindSystemTimeZoneById throws if the stored id is not known on the current
                // machine, so every member that reads TimeZone can throw in that case.
                return TimeZoneId != null
                    ? TimeZoneInfo.FindSystemTimeZoneById(TimeZoneId)
                    : TimeZoneInfo.Local;
            }
            set
            {
                TimeZoneId = value != null ? value.Id : null;
            }
        }

        public CultureInfo Culture
        {
            get
            {
                return CultureId != null
                    ? CultureInfo.GetCultureInfo(CultureId.Value)
                    : CultureInfo.CurrentCulture;
            }
            set
            {
                CultureId = value != null ? value.LCID : (int?)null;
            }
        }

        public DateTimeOffset Now
        {
            // Gives the current instant with the schedule zone's offset.
            get { return AdjustTime(DateTimeOffset.UtcNow); }
        }

        internal DateTimeOffset StartsInternal
        {
            get { return AdjustTime(Starts); }
        }

        internal DateTimeOffset? EndsInternal
        {
            get { return Ends != null ? AdjustTime(Ends.Value) : (DateTimeOffset?)null; }
        }

        public DateTimeOffset AdjustTime(DateTimeOffset dt)
        {
            // ConvertTime keeps the instant and changes only the offset. For example, 12:00 +00:00
            // becomes 14:00 +02:00 in a zone whose offset at that instant is +02:00.
            return TimeZoneInfo.ConvertTime(dt, TimeZone);
        }

        /// <summary>
        /// Provides the first occurrence of the schedule.
        /// </summary>
        public DateTimeOffset? GetFirstOccurrence()
        {
            return GetNextOccurrence(StartsInternal);
        }

        /// <summary>
        /// Generates a chronological sequence of DateTimeOffsets representing the occurrences of the schedule between baseTime and endTime.
        /// </summary>
        public IEnumerable<DateTimeOffset> GetNextOccurrences(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            DateTimeOffset? occurrence = GetNextOccurrence(baseTime, endTime);

            // Each yielded value becomes the next base. This assumes GetNextOccurrence returns
            // something later than its base; a result equal to the base would be yielded again on
            // every pass.
            while (occurrence.HasValue && occurrence.Value < endTime)
            {
                yield return occurrence.Value;
                occurrence = GetNextOccurrence(occurrence.Value, endTime);
            }
        }

        /// <summary>
        /// Provides the next occurence of the schedule after baseTime.
        /// </summary>
        /// <param name="baseTime">The date/time to check for the occurrence to occur after.</param>
        /// <returns>A nullable DateTimeOffset representing the next occurrence. NULL indicates that there are no more occurrences.</returns>
        public DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime)
        {
            // Using DateTimeOffset.MaxValue as the end means the search has no upper bound.
            return GetNextOccurrence(baseTime, DateTimeOffset.MaxValue);
        }

        /// <summary>
        /// Provides the next occurence of the schedule when baseTime and endTime have been converted to the schedule's time zone.
        /// </summary>
        protected virtual DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            return GetNextOccurrenceInternal(baseTime, endTime, false);
        }

        /// <summary>
        /// Calculates the adjusted start time.
        /// </summary>
        protected DateTimeOffset GetAdjustedStartTime(DateTimeOffset baseTime)
        {
            // A base earlier than the start is raised to the start. For example, a base of 1 Feb
            // with Starts at 1 Mar 09:00 becomes 1 Mar 09:00.
            if (StartsInternal > baseTime) { baseTime = StartsInternal; }
            return baseTime;
        }

        /// <summary>
        /// Calculates the adjusted end time.
        /// </summary>
        protected DateTimeOffset? GetAdjustedEndTime(DateTimeOffset? dt)
        {
            // The comparison with the raw Ends is correct even though Ends is not converted to the
            // schedule's zone, because DateTimeOffset compares by instant and ignores the offset.
            // An occurrence exactly at Ends is kept.
            if (dt == null) return null;

            // if occurrence is beyond end date, return NULL.
            if (Ends != null && dt > Ends.Value)
            {
                return null;
            }

            return dt;
        }

        public virtual DateTimeOffset? GetNextOccurrence(DateTimeOffset baseTime, DateTimeOffset endTime)
        {
            baseTime = AdjustTime(baseTime);
            endTime = AdjustTime(endTime);

            baseTime = GetAdjustedStartTime(baseTime);

            // Guards the clamped base at the top of the range before the subclass search runs.
            if (baseTime >= DateTimeOffset.MaxValue)
            {
                return null;
            }

            var occurrence = GetNextOccurrenceInternal(baseTime, endTime);

            occurrence = GetAdjustedEndTime(occurrence);

            // A lifted comparison with null is false, so a null occurrence passes through
            // unchanged. A non-null result earlier than the base is discarded.
            if (occurrence < baseTime)
            {
                occurrence = null;
            }

            return occurrence;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) { return false; }

            if (obj is ScheduleBase)
            {
                var sched = (ScheduleBase)obj;
                // Two schedules count as equal when their descriptions, Starts and Ends match,
                // whatever their concrete types, time zones or cultures.
                if (string.Equals(sched.ToString(), this.ToString()))
                {
                    if (Starts == sched.Starts)
                    {
                        if (Ends == sched.Ends)
                        {
                            return true;
                        }
                    }
                }
            }

            return false;
        }

        public override int GetHashCode()
        {
            // The hash is built from Starts, Ends, ScheduleType and TimeZone. Reading TimeZone
            // here inherits its throw on an unknown zone id.
            var tuple = new Tuple<DateTimeOffset, DateTimeOffset?, ScheduleType, TimeZoneInfo>(Starts, Ends, ScheduleType, TimeZone);
            return tuple.GetHashCode();
        }
    }
}
