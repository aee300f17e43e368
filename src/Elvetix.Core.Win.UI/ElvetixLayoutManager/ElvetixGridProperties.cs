/*
 * Holds saved grid state as plain data, one entry per band and column key, with null for each part
 * that was not captured. The capture flags are not stored anywhere. GetCapturedSettings works them
 * out from which fields hold values, and Merge uses them to take from another object only the
 * parts this one lacks. CopyFrom moves values part by part under those same flags, and the copy
 * constructors use it to copy every part.
 */
using System.Collections.Generic;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// The saved state of one column of a grid band. A null value was not captured.
    /// </summary>
    public class ElvetixGridColumnProperties
    {
        public ElvetixGridColumnProperties(int band, string key)
        {
            Band = band;
            Key = key;
        }

        public ElvetixGridColumnProperties(ElvetixGridColumnProperties column)
            : this(column.Band, column.Key)
        {
            // Copies every part, nulls included, so the copy has exactly the same captured parts.
            CopyFrom(column, GridPropertyCaptureSettings.All);
        }

        public int Band { get; private set; }
        public string Key { get; private set; }
        public int? Width { get; set; }
        public bool? Hidden { get; set; }
        public int? VisiblePosition { get; set; }

        /// <summary>
        /// Position among the band's sorted columns, or -1 when the column is not sorted.
        /// </summary>
        public int? SortIndex { get; set; }
        public bool? SortDescending { get; set; }

        /// <summary>
        /// Copies the selected parts even when their values are null, and leaves unselected parts
        /// untouched. Sort index and direction always move together under SortOrder.
        /// </summary>
        internal void CopyFrom(ElvetixGridColumnProperties column, GridPropertyCaptureSettings parts)
        {
            if ((parts & GridPropertyCaptureSettings.ColumnWidth) != 0) Width = column.Width;
            if ((parts & GridPropertyCaptureSettings.ColumnVisibility) != 0) Hidden = column.Hidden;
            if ((parts & GridPropertyCaptureSettings.ColumnVisiblePosition) != 0) VisiblePosition = column.VisiblePosition;
            if ((parts & GridPropertyCaptureSettings.SortOrder) != 0)
            {
                SortIndex = column.SortIndex;
                SortDescending = column.SortDescending;
            }
        }
    }

    /// <summary>
    /// The saved state of a grid: its columns' widths, visibility, order and sorting, and the
    /// filter row's default operator.
    /// </summary>
    public class ElvetixGridProperties : IElvetixMergeable<ElvetixGridProperties>
    {
        public ElvetixGridProperties()
        {
            Columns = new List<ElvetixGridColumnProperties>();
        }

        public ElvetixGridProperties(ElvetixGridProperties properties)
            : this()
        {
            foreach (ElvetixGridColumnProperties column in properties.Columns)
            {
                Columns.Add(new ElvetixGridColumnProperties(column));
            }
            FilterOperator = properties.FilterOperator;
        }

        public List<ElvetixGridColumnProperties> Columns { get; private set; }

        public FilterComparisonOperator? FilterOperator { get; set; }

        public ElvetixGridColumnProperties FindColumn(int band, string key)
        {
            // The band must match exactly, while the key is compared ignoring case. The first
            // match wins, and null is returned when there is none.
            return Columns.Find(c => c.Band == band && string.Equals(c.Key, key, System.StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Takes from the given properties the parts this one has not captured.
        /// </summary>
        public void Merge(ElvetixGridProperties properties)
        {
            // The parts the other object has minus the parts this one has. For example, if this
            // object holds widths and the other holds widths and sort order, only sort indexes and
            // directions are copied and this object's widths stay. A part counts as captured if
            // any single column holds it, so columns lacking that part are not filled from the
            // other object either.
            GridPropertyCaptureSettings missing = properties.GetCapturedSettings() & ~GetCapturedSettings();
            if ((missing & GridPropertyCaptureSettings.FilterComparisonOperator) != 0)
            {
                FilterOperator = properties.FilterOperator;
            }
            foreach (ElvetixGridColumnProperties column in properties.Columns)
            {
                ElvetixGridColumnProperties own = FindColumn(column.Band, column.Key);
                if (own == null)
                {
                    // A column found only in the other object is added with just the missing
                    // parts; every other part stays null.
                    own = new ElvetixGridColumnProperties(column.Band, column.Key);
                    Columns.Add(own);
                }
                own.CopyFrom(column, missing);
            }
        }

        /// <summary>
        /// Union over all columns: a flag is set when at least one column has a value for that
        /// part, and the filter flag when FilterOperator has a value.
        /// </summary>
        public GridPropertyCaptureSettings GetCapturedSettings()
        {
            GridPropertyCaptureSettings settings = GridPropertyCaptureSettings.None;
            foreach (ElvetixGridColumnProperties column in Columns)
            {
                if (column.Width.HasValue) settings |= GridPropertyCaptureSettings.ColumnWidth;
                if (column.Hidden.HasValue) settings |= GridPropertyCaptureSettings.ColumnVisibility;
                if (column.VisiblePosition.HasValue) settings |= GridPropertyCaptureSettings.ColumnVisiblePosition;
                if (column.SortIndex.HasValue) settings |= GridPropertyCaptureSettings.SortOrder;
            }
            if (FilterOperator.HasValue) settings |= GridPropertyCaptureSettings.FilterComparisonOperator;
            return settings;
        }
    }
}
