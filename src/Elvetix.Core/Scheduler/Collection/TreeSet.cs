using System;
using System.Collections.Generic;
using System.Collections;
using System.Data.SqlTypes;

using C5;

namespace Elvetix.Core.Scheduler.Collection
{
    /// <summary>
    /// 
    /// <remarks>
    /// 
    /// Purpose: An ordered sequence of items of type T.
    /// 
    /// Performance:
    /// 
    /// a) Size (Count) operations are performed in worst case constant time.
    /// b) Insertion, deletion, and query operations have worst case time 
    ///    complexity that is logarithmic in the size of the list.
    /// 
    /// Implementation: This class is a <see cref="T:C5.TreeSet`1" />
    /// that implements the generic <see cref="T:ISortedSet`1" />
    /// interface, thereby providing a strongly-typed generic set collection that
    /// is sorted according to its elements own implementation of
    /// <see cref="T:IComparable" />, or by a separate <see cref="T:IComparer`1" />
    /// passed to one of the constructors. 
    /// </remarks>
    /// </summary>
    [Serializable]
    public class TreeSet<T> : C5.TreeSet<T>, ISortedSet<T>
    {
        /// <summary>
        /// Adds First with an empty-safe default and TailSet on top of C5.TreeSet.
        /// </summary>
        public TreeSet() : base() { }

        public TreeSet(IComparer<T> comparer) : base(comparer) { }

        public TreeSet(IEnumerable<T> items)
        {
            AddAll(items);
        }

        /// <summary>
        /// Returns default(T) instead of throwing when the set is empty.
        /// </summary>
        public new T First()
        {
            if (Count > 0)
            {
                return this[0];
            }

            return default(T);
        }

        public ISortedSet<T> TailSet(T limit)
        {
            // Keeps the source comparer. The copy holds items greater than or equal to limit and
            // is detached from this set.
            TreeSet<T> result = new TreeSet<T>(Comparer);

            result.AddAll(RangeFrom(limit));

            return result;
        }


        T ISortedSet<T>.this[int index]
        {
            get
            {
                return this[index];
            }
        }
    }

    [Serializable]
    public class TreeSet : System.Collections.ArrayList
    {
        public TreeSet() : base() { }
    }
}
