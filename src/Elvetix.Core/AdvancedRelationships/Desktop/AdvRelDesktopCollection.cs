/*
 * Wraps a List of desktop relationships so that adding, inserting or replacing an item re-sorts
 * the whole list, putting relationships that have actions ahead of those with none. Removal and
 * Clear do not re-sort, since taking items out keeps the remaining order. Enumeration, indexing
 * and copying go straight to the inner list, so callers see items in priority order.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
    /// <summary>
    /// Special list that adds items in order of desired priority.
    /// </summary>
    public class AdvRelDesktopCollection : IList<AdvancedRelationshipDesktop>
    {
        /// <summary>
        /// Kept in priority order by every method that adds or replaces an item.
        /// </summary>
        private List<AdvancedRelationshipDesktop> _lsAdvRels;

        public AdvRelDesktopCollection()
        {
            _lsAdvRels = new List<AdvancedRelationshipDesktop>();
        }

        public AdvRelDesktopCollection(int capacity)
        {
            _lsAdvRels = new List<AdvancedRelationshipDesktop>(capacity);
        }

        #region IList<AdvancedRelationshipDesktop> Members

        public int IndexOf(AdvancedRelationshipDesktop item)
        {
            return _lsAdvRels.IndexOf(item);
        }

        public void Insert(int index, AdvancedRelationshipDesktop item)
        {
            // Must check to make sure we are inserting in the correct position
            _lsAdvRels.Insert(index, item);
            // The sort moves the new item, so the index passed in only decides where it sits
            // before sorting.
            SortByPriority();
        }

        public void RemoveAt(int index)
        {
            _lsAdvRels.RemoveAt(index);
        }

        public AdvancedRelationshipDesktop this[int index]
        {
            get
            {
                return _lsAdvRels[index];
            }
            set
            {
                // After the sort the assigned item may no longer be at index; look it up with
                // IndexOf if its position matters.
                _lsAdvRels[index] = value;
                SortByPriority();
            }
        }

        #endregion

        #region ICollection<AdvancedRelationshipDesktop> Members

        public void Add(AdvancedRelationshipDesktop item)
        {
            // Must check to make sure we are inserting in the correct position
            _lsAdvRels.Add(item);
            SortByPriority();
        }

        public void Clear()
        {
            _lsAdvRels.Clear();
        }

        public bool Contains(AdvancedRelationshipDesktop item)
        {
            return _lsAdvRels.Contains(item);
        }

        public void CopyTo(AdvancedRelationshipDesktop[] array, int arrayIndex)
        {
            _lsAdvRels.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsAdvRels.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(AdvancedRelationshipDesktop item)
        {
            return _lsAdvRels.Remove(item);
        }

        #endregion

        #region IEnumerable<AdvancedRelationshipDesktop> Members

        public IEnumerator<AdvancedRelationshipDesktop> GetEnumerator()
        {
            return _lsAdvRels.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        #endregion

        /// <summary>
        /// Sorts ascending with AdvRelDesktopPriorityComparer, which puts items without actions
        /// first, then reverses. Example: A (no actions), B (2 actions), C (1 action) sorts to A,
        /// B, C or A, C, B and ends as C, B, A or B, C, A; List.Sort is unstable, so insertion
        /// order inside each group is not kept.
        /// </summary>
        private void SortByPriority()
        {
            _lsAdvRels.Sort(new AdvRelDesktopPriorityComparer());
            _lsAdvRels.Reverse();
        }
    }
}
