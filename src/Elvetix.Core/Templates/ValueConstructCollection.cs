/*
 * An IList of IValueConstruct that stores items in an inner List and links each added item to the
 * template construct owning the collection. The public constructor demands that owner. Add and
 * Insert stamp it onto each item through SetParent before storing it, and the other members
 * forward to the list.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.Templates
{
    public partial class ValueConstructCollection : IList<IValueConstruct>
    {
        private List<IValueConstruct> _lsConstructs;
        /// <summary>
        /// Reached only through the public constructor's this(), so the list exists before Parent
        /// is assigned.
        /// </summary>
        private ValueConstructCollection()
        {
            _lsConstructs = new List<IValueConstruct>();
        }
        public ValueConstructCollection(ITemplateConstruct parent)
            : this()
        {
            if (parent == null)
            {
                throw new ArgumentNullException("parent");
            }

            Parent = parent;
        }

        public ITemplateConstruct Parent { get; private set; }

        /// <summary>
        /// Overwrites any parent the item had, so an item added to two collections ends up pointing
        /// at the last one's owner.
        /// </summary>
        private void SetParent(ITemplateConstruct construct)
        {
            if (Parent != null)
            {
                construct.Parent = Parent;
            }
        }

        #region IList<IValueConstruct> Members

        public void Insert(int index, IValueConstruct item)
        {
            // The parent is set before List.Insert, so an out-of-range index still leaves the
            // item's Parent changed.
            SetParent(item);
            _lsConstructs.Insert(index, item);
        }

        /// <summary>
        /// Removing leaves the removed item's Parent as it was.
        /// </summary>
        public void RemoveAt(int index)
        {
            _lsConstructs.RemoveAt(index);
        }

        public IValueConstruct this[int index]
        {
            get
            {
                return _lsConstructs[index];
            }
            // Replacing an item does not call SetParent; the new item keeps its own Parent.
            set
            {
                _lsConstructs[index] = value;
            }
        }

        #endregion

        #region ICollection<IValueConstruct> Members

        public void Add(IValueConstruct item)
        {
            SetParent(item);
            _lsConstructs.Add(item);
        }

        public void Clear()
        {
            _lsConstructs.Clear();
        }

        public bool Contains(IValueConstruct item)
        {
            return _lsConstructs.Contains(item);
        }

        public void CopyTo(IValueConstruct[] array, int arrayIndex)
        {
            _lsConstructs.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsConstructs.Count; }
        }

        public bool IsReadOnly
        {
            get { return true; }
        }

        public bool Remove(IValueConstruct item)
        {
            return _lsConstructs.Remove(item);
        }

        #endregion

        #region IEnumerable<IValueConstruct> Members

        public IEnumerator<IValueConstruct> GetEnumerator()
        {
            return _lsConstructs.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion
    }
}
