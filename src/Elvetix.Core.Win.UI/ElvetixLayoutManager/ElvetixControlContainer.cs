/*
 * Holds the panels that layout controls can be moved into, together with a small ID-keyed list
 * that stores them. ElvetixLayoutItemCollection keeps its items in a list and finds each one by a
 * linear search over the ID that the getter passed to its constructor reports.
 * ElvetixControlContainerCollection uses a container's ID as that key and adds a search up a
 * control's parent chain.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A panel of a screen that layout controls can be moved into.
    /// </summary>
    public class ElvetixControlContainer
    {
        public ElvetixControlContainer(Control control, ElvetixControlContainerID id)
        {
            Control = control;
            ID = id;
            FriendlyName = id.ToString();
        }

        public Control Control { get; private set; }
        public ElvetixControlContainerID ID { get; private set; }
        public string FriendlyName { get; set; }
    }

    /// <summary>
    /// Layout items keyed by their ID; adding an item whose ID is already there replaces it.
    /// </summary>
    public class ElvetixLayoutItemCollection<TId, TItem> : IEnumerable<TItem>
    {
        /// <summary>
        /// Read afresh on every lookup, so an item is found by the ID it reports at that moment.
        /// </summary>
        private readonly System.Func<TItem, TId> _getId;
        private readonly List<TItem> _items = new List<TItem>();

        public ElvetixLayoutItemCollection(System.Func<TItem, TId> getId)
        {
            _getId = getId;
        }

        public int Count
        {
            get { return _items.Count; }
        }

        public TItem this[TId id]
        {
            get
            {
                int index = IndexOf(id);
                if (index < 0)
                {
                    // Unlike Contains, the indexer throws for an unknown ID, so check Contains
                    // first when an ID may be missing.
                    throw new KeyNotFoundException(id + " is not registered with the layout manager.");
                }
                return _items[index];
            }
        }

        public void Add(TItem item)
        {
            int index = IndexOf(_getId(item));
            if (index >= 0)
            {
                // Replacing in place keeps the old position. For example, adding A, then B, then a
                // new A leaves the order new A, B.
                _items[index] = item;
            }
            else
            {
                _items.Add(item);
            }
        }

        public bool Contains(TId id)
        {
            return IndexOf(id) >= 0;
        }

        public bool Remove(TId id)
        {
            int index = IndexOf(id);
            if (index >= 0)
            {
                _items.RemoveAt(index);
            }
            return index >= 0;
        }

        public void Clear()
        {
            _items.Clear();
        }

        private int IndexOf(TId id)
        {
            return _items.FindIndex(i => EqualityComparer<TId>.Default.Equals(_getId(i), id));
        }

        public IEnumerator<TItem> GetEnumerator()
        {
            // Enumeration runs over a copy, so items can be added or removed during a foreach.
            return new List<TItem>(_items).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class ElvetixControlContainerCollection : ElvetixLayoutItemCollection<ElvetixControlContainerID, ElvetixControlContainer>
    {
        public ElvetixControlContainerCollection()
            : base(c => c.ID)
        {
        }

        /// <summary>
        /// The container whose panel is the given control or holds it, or null.
        /// </summary>
        public ElvetixControlContainer FindControlContainer(Control control)
        {
            // Starts at the control itself and climbs through its parents, so the nearest
            // registered panel wins. A null control returns null.
            for (Control c = control; c != null; c = c.Parent)
            {
                foreach (ElvetixControlContainer container in this)
                {
                    if (container.Control == c)
                    {
                        return container;
                    }
                }
            }
            return null;
        }
    }
}
