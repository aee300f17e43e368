/*
 * Mobile to-do action that filters the to-do list by a column and a value, both stored with tokens
 * in Misc1 and Misc2. Each is resolved on first read and cached in its own field. Later token
 * changes therefore do not alter a filter part that has already been read.
 */
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetToDoFilter, "Set To-Do List Filter", "This will set a Mobile Configuration Setting.")]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ToDo)]
    [SerializableObject]
    public class SetToDoFilterAction : AdvRelAction
    {
        private string _filterOnColumn;
        private string _filterOnValue;

        [SerializableProperty]
        public string FilterOnColumnTokenized
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }
        [SerializableProperty]
        public string FilterOnValueTokenized
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }

        public string FilterOnColumn
        {
            get
            {
                // A null result is not kept and is resolved again on the next read. Nothing resets
                // the cache, so a non-null value stays for the object's life.
                if (_filterOnColumn == null)
                    _filterOnColumn = ActionList.ReplaceTokens(this, FilterOnColumnTokenized);
                return _filterOnColumn;
            }
        }
        public string FilterOnValue
        {
            get
            {
                if (_filterOnValue == null)
                    _filterOnValue = ActionList.ReplaceTokens(this, FilterOnValueTokenized);
                return _filterOnValue;
            }
        }
    }
}
