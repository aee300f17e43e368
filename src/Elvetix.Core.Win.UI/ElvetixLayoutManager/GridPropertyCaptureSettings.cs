/*
 * Flags that pick which grid properties a capture includes, combined with bitwise OR.
 */
using System;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    [Flags()]
    public enum GridPropertyCaptureSettings
    {
        None = 0,

        ColumnWidth = 1,
        ColumnVisibility = 2,
        SortOrder = 4,
        ColumnVisiblePosition = 8,
        FilterComparisonOperator = 16,

        /// <summary>
        /// int.MaxValue sets bits 0–30, so All covers every flag defined here.
        /// </summary>
        All = int.MaxValue
    }
}
