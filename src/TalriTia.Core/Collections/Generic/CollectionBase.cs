/*
 * Wraps a private List<T> and lets subclasses react after each change through the virtual hooks.
 * Add and Remove go through Insert and RemoveAt, so every single-item change reaches
 * OnInsertComplete, OnSetComplete or OnRemoveComplete. Each hook runs after the list has changed.
 * The read-only members call no hook.
 */
using System.Collections;
using System.Collections.Generic;

namespace TalriTia.Core.Collections.Generic
{
    /// <summary>
    /// Typed counterpart of System.Collections.CollectionBase: the list is kept in InnerList, and
    /// changes made through the public members call the On...Complete hooks; changes made directly
    /// to InnerList do not.
    /// </summary>
    public abstract class CollectionBase<T> : IList<T>
    {
        private readonly List<T> _list = new List<T>( );

        protected List<T> InnerList
        {
            get { return _list; }
        }

        public int Count
        {
            get { return _list.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public T this[ int index ]
        {
            get { return _list[ index ]; }
            set
            {
                // The old value is read first so the hook receives both values. An out-of-range
                // index throws here, before any change or hook.
                T oldValue = _list[ index ];
                _list[ index ] = value;
                OnSetComplete( index, oldValue, value );
            }
        }

        public void Add( T item )
        {
            // Appends as an insert at the end. For example, adding to a list of three items calls
            // OnInsertComplete with index 3.
            Insert( _list.Count, item );
        }

        public void Insert( int index, T item )
        {
            _list.Insert( index, item );
            OnInsertComplete( index, item );
        }

        public bool Remove( T item )
        {
            // Only the first item that compares equal is removed.
            int index = _list.IndexOf( item );
            if ( index < 0 )
                return false;
            RemoveAt( index );
            return true;
        }

        public void RemoveAt( int index )
        {
            T value = _list[ index ];
            _list.RemoveAt( index );
            OnRemoveComplete( index, value );
        }

        public void Clear( )
        {
            // OnClearComplete receives none of the removed items, and no per-item remove hook
            // runs.
            _list.Clear( );
            OnClearComplete( );
        }

        public bool Contains( T item ) { return _list.Contains( item ); }
        public int IndexOf( T item ) { return _list.IndexOf( item ); }
        public void CopyTo( T[] array, int arrayIndex ) { _list.CopyTo( array, arrayIndex ); }
        public IEnumerator<T> GetEnumerator( ) { return _list.GetEnumerator( ); }
        IEnumerator IEnumerable.GetEnumerator( ) { return _list.GetEnumerator( ); }

        protected virtual void OnInsertComplete( int index, T value ) { }
        protected virtual void OnSetComplete( int index, T oldValue, T newValue ) { }
        protected virtual void OnRemoveComplete( int index, T value ) { }
        protected virtual void OnClearComplete( ) { }
    }
}
