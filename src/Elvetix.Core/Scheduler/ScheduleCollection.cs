using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.Scheduler
{
    /// <summary>
    /// Encapsulates a schedule represented by multiple schedules (times) combined.
    /// For example: Combine a Monthly schedule with an Hourly schedule.
    /// </summary>
    [Serializable]
    public class ScheduleCollection : ScheduleBase, IList<ISchedule>
    {
        private List<ISchedule> _lsSchedules;

        /// <summary>
        /// Constructor.
        /// </summary>
        public ScheduleCollection()
        {
            _lsSchedules = new List<ISchedule>();
        }

        /// <summary>
        /// Gets the next occurrence.
        /// </summary>
        protected override DateTimeOffset? GetNextOccurrenceInternal(DateTimeOffset baseTime, DateTimeOffset endTime,
            bool bIsRecursive)
        {
            // Starts at null so the first non-null child result wins. If no child yields
            // anything, null is returned. An empty collection also returns
            // null.
            DateTimeOffset? occurrence = null;

            foreach (var schedule in this)
            {
                // Each child applies its own time zone, Starts and Ends.
                DateTimeOffset? o = schedule.GetNextOccurrence(baseTime, endTime);
                // A null child result is ignored, so finished children do not
                // hide the others.
                if (o.HasValue && (!occurrence.HasValue || o < occurrence))
                    occurrence = o;
            }

            return occurrence;
        }

        #region IList<ISchedule>

        public int IndexOf(ISchedule item)
        {
            return _lsSchedules.IndexOf(item);
        }

        public void Insert(int index, ISchedule item)
        {
            _lsSchedules.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            _lsSchedules.RemoveAt(index);
        }

        public ISchedule this[int index]
        {
            get { return _lsSchedules[index]; }
            set { _lsSchedules[index] = value; }
        }

        public void Add(ISchedule item)
        {
            _lsSchedules.Add(item);
        }

        public void Clear()
        {
            _lsSchedules.Clear();
        }

        public bool Contains(ISchedule item)
        {
            return _lsSchedules.Contains(item);
        }

        public void CopyTo(ISchedule[] array, int arrayIndex)
        {
            _lsSchedules.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsSchedules.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(ISchedule item)
        {
            return _lsSchedules.Remove(item);
        }

        public IEnumerator<ISchedule> GetEnumerator()
        {
            return _lsSchedules.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        #endregion IList<ISchedule>
    }
}
