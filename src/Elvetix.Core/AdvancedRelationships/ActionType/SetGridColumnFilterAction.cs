/*
 * Action for sort and to-do screens that filters one grid column by a token-bearing value. The
 * column and the comparison type are stored as integers in Misc1 and Misc3, and the value in
 * Misc2. Two flags in Misc4 and Misc5 say whether to clear all column filters first and whether to
 * run the filter once it is set.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetGridFilter, "Set Grid Column Filter", "Filter a grid column based on a value.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Sort | AdvRelsDesktopScreenContexts.ToDo)]
    [SerializableObject]
    public class SetGridColumnFilterAction : AdvRelAction
    {
        /// <summary>
        /// The constructor writes both flags, so a new action runs its filter by default. A stored
        /// action with empty Misc5 text still reads as false.
        /// </summary>
        public SetGridColumnFilterAction()
        { 
            this.ClearAllColumnFiltersFirst = false;
            this.ApplyFilter = true;
        }

        [SerializableProperty]
        public GridFilterColumn GridColumn
        {
            get
            {
                var val = this.Misc1;
                // The stored text must be an integer that names a defined member. For example
                // "999", with no such member, falls back to None, while non-numeric text throws in
                // Convert.ToInt32 before the check.
                if (string.IsNullOrEmpty(val) || !Enum.IsDefined(typeof(GridFilterColumn), Convert.ToInt32(val)))
                    return GridFilterColumn.None;
                // Enum.Parse of the numeric text yields the value that IsDefined has just
                // confirmed.
                return (GridFilterColumn)Enum.Parse(typeof(GridFilterColumn), val, true);
            }
            set { this.Misc1 = Convert.ToInt32(value).ToString(); }
        }
        [SerializableProperty]
        public GridFilterType FilterComparisonType
        {
            get
            {
                var val = this.Misc3;
                // Follows the same rule as GridColumn, but falls back to Default.
                if (string.IsNullOrEmpty(val) || !Enum.IsDefined(typeof(GridFilterType), Convert.ToInt32(val)))
                    return GridFilterType.Default;
                return (GridFilterType)Enum.Parse(typeof(GridFilterType), val, true);
            }
            set { this.Misc3 = Convert.ToInt32(value).ToString(); }
        }

        [SerializableProperty]
        public string TokenizedValue
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }

        [SerializableProperty]
        public bool ClearAllColumnFiltersFirst
        {
            get
            {
                var val = this.Misc4;
                if (string.IsNullOrEmpty(val))
                    return false;
                return Convert2.ToBoolean(val);
            }
            // Stored as "1" or "0".
            set { this.Misc4 = Convert.ToInt32(value).ToString(); }
        }

        [SerializableProperty]
        public bool ApplyFilter
        {
            get
            {
                var val = this.Misc5;
                // Empty text reads as false, not as the constructor's default of true.
                if (string.IsNullOrEmpty(val))
                    return false;
                return Convert2.ToBoolean(val);
            }
            set { this.Misc5 = Convert.ToInt32(value).ToString(); }
        }

        public bool TryTranslateValue(out string result)
        {
            result = null;
            // Always returns true; the value is resolved on each call.
            result = ActionList.ReplaceTokens(this, TokenizedValue);
            return true;
        }

        public override string ToString()
        {
            // With both flags set, column X and value 5 give: Clear all column filters first, then
            // Set the filter on column 'X' to '5', and perform the filter operation.
            var str = string.Empty;
            if (this.ClearAllColumnFiltersFirst)
                str += "Clear all column filters first, then ";
            str += "Set the filter on column '" + this.GridColumn.ToString() + "' to '" + TokenizedValue + "'";
            if (this.ApplyFilter)
                str += ", and perform the filter operation.";
            return str;
        }
    }
}
