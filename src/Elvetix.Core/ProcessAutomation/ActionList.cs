/*
 * Action that is also a mutable list of actions and keeps their Owner and Previous links up to
 * date. Every insert sets the item's Owner to this list. It sets the item's Previous to the
 * sibling before it, or to the list's own Owner at index 0, and repoints the next sibling at the
 * new item. RemoveAt unlinks the item and joins its neighbours. Following Previous from any action
 * therefore walks back through its siblings and then the enclosing conditions, which
 * AutomationRule.GetActionsBefore relies on.
 */
using Newtonsoft.Json;
using System;
using System.Collections;
using System.Collections.Generic;

namespace Elvetix.Core.ProcessAutomation
{
    public class ActionList : Action, IList<Action>
    {
        List<Action> _actions;

        public ActionList(Action owner)
        {
            this.Owner = owner;
            _actions = new List<Action>();
        }

        #region IList<Action> Members

        public Action this[int index]
        {
            get { return _actions[index]; }
            // Replacing an item goes through RemoveAt and Insert so both link fixes run: for
            // [A,B,C], setting [1]=X gives X.Previous=A and C.Previous=X.
            set
            {
                this.RemoveAt(index);
                this.Insert(index, value);
            }
        }

        public int Count => _actions.Count;

        public bool IsReadOnly => false;

        public void Add(Action item)
        {
            // The count is taken before adding, so it is the new item's index.
            var index = Count;
            _actions.Add(item);
            this.SetReferencesOnInsert(item, index);
        }

        private void SetReferencesOnInsert(Action action, int addToIndex)
        {
            if (action == null) return;

            action.Owner = this;
            action.Previous = GetPreviousActionOnAdd(addToIndex);

            // Count already includes the new item, so a successor exists only for an insert before
            // the end; it never does after Add.
            if (addToIndex < Count - 1)
            {
                var nextAction = this[addToIndex + 1];
                nextAction.Previous = action;
            }
        }

        public Action GetPreviousActionOnAdd(int addToIndex)
        {
            // At index 0 the predecessor is the list's Owner, which is null for top-level lists
            // built with a null owner.
            if (addToIndex == 0)
                return Owner;
            else
                return this[addToIndex - 1];
        }

        /// <summary>
        /// Gives the action an appended item would follow: the last item, or the Owner when the
        /// list is empty.
        /// </summary>
        public Action GetPreviousActionOnAdd() => GetPreviousActionOnAdd(Count);

        public void Clear()
        {
            _actions.Clear();
        }

        public bool Contains(Action item)
        {
            return _actions.Contains(item);
        }

        public void CopyTo(Action[] array, int arrayIndex)
        {
            _actions.CopyTo(array, arrayIndex);
        }

        public IEnumerator<Action> GetEnumerator()
        {
            return _actions.GetEnumerator();
        }

        public int IndexOf(Action item)
        {
            return _actions.IndexOf(item);
        }

        public void Insert(int index, Action item)
        {
            _actions.Insert(index, item);
            this.SetReferencesOnInsert(item, index);
        }

        public bool Remove(Action item)
        {
            var index = IndexOf(item);
            if (index >= 0)
            {
                RemoveAt(index);
                return true;
            }
            return false;
        }

        public void RemoveAt(int index)
        {
            // An out-of-range index is ignored rather than throwing.
            if (index < 0 || index >= Count) return;

            var removing = this[index];
            // The removed item's predecessor is captured before its links are cleared so the
            // following item can inherit it: removing B from [A,B,C] leaves C.Previous=A.
            var prev = removing.Previous;
            removing.Owner = null;
            removing.Previous = null;

            Action next = null;

            if (index < Count - 1)
                next = this[index + 1];

            if (next != null)
                next.Previous = prev;

            _actions.RemoveAt(index);
        }

        #endregion IList<Action> Members

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            return _actions.GetEnumerator();
        }

        #endregion IEnumerable Members

    }
}
