/*
 * Saves and restores the column state of an Infragistics grid across all of its bands, along with
 * the default filter operator of the grid's override. CaptureProperties visits every column of
 * every band and records only the parts its capture flags select, so fields that were not selected
 * stay null. ApplyProperties finds each live column by band index and key, and sets only the saved
 * values that are not null, so a partial capture leaves every other setting alone. Each band's
 * sort order is cleared and rebuilt from the saved sort indexes. The last properties applied stay
 * in Properties, and the parameterless ApplyProperties applies them again.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A grid whose columns' widths, visibility, order and sorting, and filter operator, a layout
    /// saves and restores.
    /// </summary>
    public class ElvetixGridControl : IElvetixGridControl
    {
        public ElvetixGridControl(GridID id, UltraGridBase grid)
        {
            ID = id;
            Grid = grid;
            FriendlyName = id.ToString();
        }

        public GridID ID { get; private set; }
        public string FriendlyName { get; set; }
        public UltraGridBase Grid { get; private set; }
        public ElvetixGridProperties Properties { get; set; }

        public Control BaseControl
        {
            get { return Grid; }
        }

        /// <summary>
        /// Captures every part, as GetAllCaptureSettings asks for each grid.
        /// </summary>
        public ElvetixGridProperties CaptureProperties()
        {
            return CaptureProperties(GridPropertyCaptureSettings.All);
        }

        public ElvetixGridProperties CaptureProperties(GridPropertyCaptureSettings captureSettings)
        {
            var properties = new ElvetixGridProperties();
            for (int b = 0; b < Grid.DisplayLayout.Bands.Count; b++)
            {
                UltraGridBand band = Grid.DisplayLayout.Bands[b];
                // Copied once per band so that IndexOf gives each column's place in the band's
                // sort order, and -1 for a column that is not sorted.
                var sorted = new List<UltraGridColumn>(band.SortedColumns);
                foreach (UltraGridColumn column in band.Columns)
                {
                    var saved = new ElvetixGridColumnProperties(b, column.Key);
                    if ((captureSettings & GridPropertyCaptureSettings.ColumnWidth) != 0) saved.Width = column.Width;
                    if ((captureSettings & GridPropertyCaptureSettings.ColumnVisibility) != 0) saved.Hidden = column.Hidden;
                    if ((captureSettings & GridPropertyCaptureSettings.ColumnVisiblePosition) != 0) saved.VisiblePosition = column.Header.VisiblePosition;
                    if ((captureSettings & GridPropertyCaptureSettings.SortOrder) != 0)
                    {
                        // For example, if a band is sorted by "Date" and then by "Name", Date gets
                        // 0, Name gets 1 and every other column gets -1.
                        saved.SortIndex = sorted.IndexOf(column);
                        saved.SortDescending = column.SortIndicator == SortIndicator.Descending;
                    }
                    properties.Columns.Add(saved);
                }
            }
            if ((captureSettings & GridPropertyCaptureSettings.FilterComparisonOperator) != 0)
            {
                FilterComparisonOperator op;
                // The grid's operator type is mapped to FilterComparisonOperator by member name. A
                // name with no counterpart leaves FilterOperator null, so the part counts as not
                // captured.
                if (Enum.TryParse(Grid.DisplayLayout.Override.FilterOperatorDefaultValue.ToString(), out op))
                {
                    properties.FilterOperator = op;
                }
            }
            return properties;
        }

        /// <summary>
        /// Does nothing until properties have been applied or set.
        /// </summary>
        public void ApplyProperties()
        {
            if (Properties != null)
            {
                ApplyProperties(Properties);
            }
        }

        public void ApplyProperties(ElvetixGridProperties properties)
        {
            // The value is stored even when it is null, so a later parameterless ApplyProperties
            // then does nothing.
            Properties = properties;
            if (properties == null)
            {
                return;
            }

            for (int b = 0; b < Grid.DisplayLayout.Bands.Count; b++)
            {
                UltraGridBand band = Grid.DisplayLayout.Bands[b];
                // Keyed by saved sort index, so Values come back in sort order. Two columns with
                // the same index leave only the later one.
                var sorts = new SortedList<int, ElvetixGridColumnProperties>();
                bool bSortCaptured = false;
                foreach (UltraGridColumn column in band.Columns)
                {
                    // A column with no saved entry, such as one added after the layout was saved,
                    // keeps its current settings.
                    ElvetixGridColumnProperties saved = properties.FindColumn(b, column.Key);
                    if (saved == null)
                    {
                        continue;
                    }
                    if (saved.Width.HasValue) column.Width = saved.Width.Value;
                    if (saved.Hidden.HasValue) column.Hidden = saved.Hidden.Value;
                    if (saved.VisiblePosition.HasValue) column.Header.VisiblePosition = saved.VisiblePosition.Value;
                    if (saved.SortIndex.HasValue)
                    {
                        bSortCaptured = true;
                        // An index of -1 adds nothing to the sort but still marks the sort as
                        // captured, so a band with no sorted columns is left unsorted.
                        if (saved.SortIndex.Value >= 0) sorts[saved.SortIndex.Value] = saved;
                    }
                }
                // The band's sort is replaced only when at least one column carries a sort index.
                // For example, Date at 0 and Name at 1 with descending set sorts Date ascending,
                // then Name descending. A layout without sort capture leaves the grid's current
                // sort in place.
                if (bSortCaptured)
                {
                    band.SortedColumns.Clear();
                    foreach (ElvetixGridColumnProperties saved in sorts.Values)
                    {
                        // A null SortDescending counts as ascending.
                        band.SortedColumns.Add(band.Columns[saved.Key], saved.SortDescending == true);
                    }
                }
            }
            if (properties.FilterOperator.HasValue)
            {
                FilterOperatorDefaultValue op;
                // Mapped back by member name; a name the grid's type lacks leaves the current
                // operator unchanged.
                if (Enum.TryParse(properties.FilterOperator.Value.ToString(), out op))
                {
                    Grid.DisplayLayout.Override.FilterOperatorDefaultValue = op;
                }
            }
        }
    }
}
