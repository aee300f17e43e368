/*
 * Static helpers for UltraGrid: rewriting band and column keys to the exact casing of a bound
 * DataTable, DataSet or generic list, looking up bands, finding rows and cells from the mouse or
 * from bound DataRows, gathering active and selected rows, and moving the active row. Band lookups
 * prefer DisplayLayout.BandsSerializer when it holds bands and fall back to DisplayLayout.Bands.
 * Group-by rows are flattened by recursing through child bands to the data rows beneath, which
 * GetBoundDataRow and GetActiveAndSelectedDataRows build on. SetDataSource runs the casing pass
 * before assigning the data source.
 */
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinToolbars;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace TalriTia.Infragistics.Win.UltraWinGrid
{
    public static class UltraGridHelper
    {
        public static bool IsActiveOrSelected(this UltraGridRow row)
        {
            // True when the row is selected, active, or both.
            return row.Selected || row.IsActiveRow;
        }

        public static void SetDataSource(UltraGridBase grid, object dataSource)
        {
            // Keys are rewritten to the data source's casing before binding, then the grid is
            // refreshed after the assignment.
            UpdateDataMemberCasing(grid, dataSource);

            grid.DataSource = dataSource;

            grid.Refresh();
        }

        public static void UpdateDataMemberCasing(UltraGridBase grid, System.Data.DataSet ds)
        {
            if (ds.Relations.Count > 0)
            {
                foreach (DataRelation relation in ds.Relations)
                {
                    BandsCollection bands = null;

                    // BandsSerializer is used when it holds any bands; otherwise the live Bands
                    // collection is searched.
                    if (grid.DisplayLayout.BandsSerializer.Count == 0)
                    {
                        bands = grid.DisplayLayout.Bands;
                    }
                    else
                    {
                        bands = grid.DisplayLayout.BandsSerializer;
                    }

                    foreach (UltraGridBand band in bands)
                    {
                        // A band whose key matches the parent table name ignoring case takes the
                        // table's exact name, and its columns are matched against that table; a
                        // band matching the relation name takes the relation's casing and is
                        // matched against the child table.
                        if (relation.ParentTable.TableName.Equals(band.Key, StringComparison.OrdinalIgnoreCase))
                        {
                            band.Key = relation.ParentTable.TableName;

                            UpdateDataMemberCasing(band, relation.ParentTable);
                        }
                        else if (relation.RelationName.Equals(band.Key, StringComparison.OrdinalIgnoreCase))
                        {
                            band.Key = relation.RelationName;

                            UpdateDataMemberCasing(band, relation.ChildTable);
                        }
                    }
                }
            }
            else
            {
                // With no relations only the first table is used, applied to band 0.
                UpdateDataMemberCasing(grid, ds.Tables[0]);
            }
        }

        public static void UpdateDataMemberCasing(UltraGridBase grid, System.Data.DataTable dt)
        {
            UpdateDataMemberCasing(GetBand(grid, 0), dt);
        }

        /// <summary>
        /// Returns quietly when either argument is null, for example when GetBand finds nothing.
        /// </summary>
        public static void UpdateDataMemberCasing(UltraGridBand band, System.Data.DataTable dt)
        {
            if (band == null || dt == null)
            {
                return;
            }

            foreach (var column in band.Columns)
            {
                for (var i = 0; i < dt.Columns.Count; i++)
                {
                    // Example: a column keyed "customerid" next to a table column "CustomerID" is
                    // rekeyed to "CustomerID"; keys with no case-insensitive match keep their
                    // text.
                    if (dt.Columns[i].ColumnName.Equals(column.Key, StringComparison.OrdinalIgnoreCase))
                    {
                        column.Key = dt.Columns[i].ColumnName;
                    }
                }
            }
        }

        /// <summary>
        /// Dispatches on the runtime type; a list is handled only for an UltraGrid, and any other
        /// source leaves keys unchanged.
        /// </summary>
        public static void UpdateDataMemberCasing(UltraGridBase grid, object dataSource)
        {
            if (dataSource is System.Data.DataTable)
            {
                UpdateDataMemberCasing(grid, (System.Data.DataTable)dataSource);
            }
            else if (dataSource is System.Data.DataSet)
            {
                UpdateDataMemberCasing(grid, (System.Data.DataSet)dataSource);
            }
            else if (dataSource is System.Collections.IList)
            {
                var ultraGrid = grid as UltraGrid;

                if (ultraGrid != null)
                {
                    UpdateDataMemberCasing(ultraGrid, (System.Collections.IList)dataSource);
                }
            }
        }

        public static void UpdateDataMemberCasing(UltraGrid grid, System.Collections.IList dataSource)
        {
            if (dataSource == null)
            {
                // A null list throws here instead of reaching the reflection below.
                throw new NullReferenceException();
            }

            var type = dataSource.GetType();

            Type listType = null;

            // The element type comes from the first IList<T> the list implements; a list that is
            // not generic returns without changes.
            foreach (var iType in type.GetInterfaces())
            {
                if (iType.IsGenericType && iType.GetGenericTypeDefinition() == typeof(IList<>))
                {
                    listType = iType.GetGenericArguments()[0];
                    break;
                }
            }

            if (listType == null)
            {
                return;
            }

            var properties = listType.GetProperties();

            // Every band in Bands is matched against the same element type's public properties, so
            // child bands are compared with the parent's property names too.
            foreach (var band in grid.DisplayLayout.Bands)
            {
                for (var i = 0; i < band.Columns.Count; i++)
                {
                    var column = band.Columns[i];

                    for(var j = 0; j < properties.Length; j++)
                    {
                        var propertyName = properties[j].Name;

                        if (propertyName.Equals(column.Key, StringComparison.OrdinalIgnoreCase))
                        {
                            column.Key = propertyName;
                        }
                    }
                }
            }
        }

        public static void UpperCaseColumnKeyNames(UltraGrid grid)
        {
            // Only bands held in BandsSerializer are rekeyed; a layout whose serializer is empty
            // is left unchanged.
            foreach (UltraGridBand band in grid.DisplayLayout.BandsSerializer)
            {
                UpperCaseColumnKeyNames(band);
            }
        }

        public static void UpperCaseColumnKeyNames(UltraGridBand band)
        {
            foreach (UltraGridColumn column in band.Columns)
            {
                // ToUpper uses the current culture's casing rules.
                column.Key = column.Key.ToUpper();
            }
        }

        public static UltraGridBand GetBand(UltraGrid grid, string bandKey)
        {
            return GetBand(grid.DisplayLayout, bandKey);
        }

        public static UltraGridBand GetBand(UltraGridLayout displayLayout, string bandKey)
        {
            // Any exception from the serializer lookup is discarded, and the key is then looked up
            // in Bands, whose own failure is not caught.
            try
            { 
                return displayLayout.BandsSerializer[bandKey];
            }
            catch
            {

            }

           return displayLayout.Bands[bandKey];
        }

        public static UltraGridBand GetBand(UltraGridBase grid, int index)
        {
            // Example: with an empty serializer, index 0 falls through to Bands[0]; with two
            // serialized bands, index 1 comes from the serializer.
            if (index < grid.DisplayLayout.BandsSerializer.Count)
            {
                return grid.DisplayLayout.BandsSerializer[index];
            }

            return grid.DisplayLayout.Bands[index];
        }

        /// <summary>
        /// Searches top-level rows, and under group-by rows every data row below the first child
        /// band. Each list object is cast to DataRowView. Returns null when no row wraps dr.
        /// </summary>
        public static UltraGridRow GetBoundDataRow(this UltraGrid ultraGrid, System.Data.DataRow dr)
        {
            foreach (UltraGridRow row in ultraGrid.DisplayLayout.Rows)
            {
                if (row is UltraGridGroupByRow)
                {
                    // Only the first child band under each top-level group-by row is searched,
                    // with every level below it.
                    foreach (UltraGridRow childRow in GetGroupByChildDataRows(row.ChildBands[0].Rows))
                    {
                        // Rows are compared by reference to the DataRow inside each DataRowView.
                        if (((System.Data.DataRowView)childRow.ListObject).Row == dr)
                        {
                            return childRow;
                        }
                    }
                }
                else if (((System.Data.DataRowView)row.ListObject).Row == dr)
                {
                    return row;
                }
            }

            return null;
        }

        public static UltraGridRow[] GetActiveAndSelectedRows(UltraGrid grid)
        {
            List<UltraGridRow> rows = new List<UltraGridRow>();

            UltraGridRow activeRow = grid.ActiveRow;

            // The active row is skipped here and appended once at the end, so it is never listed
            // twice. Example: selected A and B with B active gives [A, B]; selected A with C
            // active gives [A, C].
            foreach (UltraGridRow row in grid.Selected.Rows)
            {
                if (!ReferenceEquals(activeRow, row))
                {
                    rows.Add(row);
                }
            }

            if (grid.ActiveRow != null)
            {
                rows.Add(grid.ActiveRow);
            }

            return rows.ToArray();
        }

        public static int GetActiveAndSelectedRowCount(UltraGrid grid)
        {
            return GetActiveAndSelectedRows(grid).Length;
        }

        public static UltraGridRow[] GetActiveAndSelectedDataRows(this UltraGrid grid, bool includeGroupByRows = true)
        {
            UltraGridRow[] rows = GetActiveAndSelectedRows(grid);

            List<UltraGridRow> dataRows = null;
  
            // With group-by rows included, each row is expanded through its child bands, so a
            // group-by row contributes the data rows under it, and a data row with child bands
            // contributes its descendants as well; otherwise only rows that are data rows
            // themselves remain.
            if (includeGroupByRows)
            {
                dataRows = UltraGridHelper.GetGroupByChildDataRows(rows);
            }
            else
            {
                dataRows = new List<UltraGridRow>();

                foreach (UltraGridRow row in rows)
                {
                    if (row.IsDataRow)
                    {
                        dataRows.Add(row);
                    }
                }
            }

            return dataRows.ToArray();
        }

        public static UltraGridCell GetClickedLinkCell(UltraGrid grid)
        {
            // The element under the current mouse position is used, so this reflects where the
            // pointer is when called, not where an earlier click landed.
            UIElement element = grid.DisplayLayout.UIElement.ElementFromPoint(grid.PointToClient(System.Windows.Forms.Control.MousePosition));

            if (element == null)
            {
                return null;
            }

            // Only a formatted text section counts as a link click; any other element, even inside
            // a cell, gives null.
            if (element is TextSectionUIElement)
            {
                return element.GetContext(typeof(UltraGridCell)) as UltraGridCell;
            }

            return null;
        }

        public static UltraGridCell GetLastEnteredCell(UltraGrid grid)
        {
            UIElement lastEnteredElement = grid.DisplayLayout.UIElement.LastElementEntered;

            if (lastEnteredElement == null)
            {
                return null;
            }

            // GetContext gives null when the element lies outside any cell, and the cast passes
            // that null through; the row and header helpers below behave the same.
            return (UltraGridCell)(lastEnteredElement.GetContext(typeof(UltraGridCell)));
        }

        public static ColumnHeader GetLastEnteredColumnHeader(UltraGrid grid)
        {
            UIElement lastEnteredElement = grid.DisplayLayout.UIElement.LastElementEntered;

            if (lastEnteredElement == null)
            {
                return null;
            }

            return (ColumnHeader)(lastEnteredElement.GetContext(typeof(ColumnHeader)));
        }

        public static UltraGridRow GetLastEnteredRow(UltraGrid grid)
        {
            UIElement lastEnteredElement = grid.DisplayLayout.UIElement.LastElementEntered;

            if (lastEnteredElement == null)
            {
                return null;
            }

            return (UltraGridRow)(lastEnteredElement.GetContext(typeof(UltraGridRow)));
        }

        public static UltraGridRow[] GetGroupByChildDataRows(UltraGridGroupByRow groupByRow)
        {
            // A null group-by row gives an empty array rather than null.
            if (groupByRow == null)
            {
                return new UltraGridRow[0];
            }

            List<UltraGridRow> rows = new List<UltraGridRow>();

            foreach(UltraGridChildBand childBand in groupByRow.ChildBands)
            {
                rows.AddRange(GetGroupByChildDataRows(childBand.Rows));
            }

            return rows.ToArray();
        }


        /// <summary>
        /// Walks depth-first: each data row is added before the data rows in its own child bands,
        /// and group-by rows are passed through without being added.
        /// </summary>
        public static List<UltraGridRow> GetGroupByChildDataRows(IEnumerable<UltraGridRow> rows)
        {
            List<UltraGridRow> dataRows = new List<UltraGridRow>();

            foreach (UltraGridRow row in rows)
            {
                if (row.IsDataRow)
                {
                    dataRows.Add(row);
                }

                // Rows without child bands have ChildBands null, so they are not descended into.
                if (row.ChildBands != null)
                {
                    foreach (UltraGridChildBand childBand in row.ChildBands)
                    {
                        dataRows.AddRange(GetGroupByChildDataRows(childBand.Rows));
                    }
                }
            }

            return dataRows;
        }

        public static bool AreSelectedCellsInSameColumn(UltraGrid grid)
        {
            if (grid == null)
            {
                return false;
            }

            // Selecting more than one whole column, or one column together with any cells, counts
            // as a mix; exactly one column with no cells counts as the same column.
            if (grid.Selected.Columns.Count > 1 || (grid.Selected.Columns.Count == 1 && grid.Selected.Cells.Count > 0))
            {
                return false;
            }

            if (grid.Selected.Columns.Count == 1)
            {
                return true;
            }

            if (grid.Selected.Cells.Count <= 0)
            {
                return false;
            }

            SelectedCellsCollection selected = grid.Selected.Cells;

            // Each remaining cell's column key is compared with the first one's using the default
            // ordinal, case-sensitive string comparison.
            string key = selected[0].Column.Key;

            for (int i = 1; i < selected.Count; i++)
            {
                if (!selected[i].Column.Key.Equals(key))
                {
                    return false;
                }
            }

            return true;
        }

        public static void SelectNextDataRow(UltraGrid grid)
        {
            UltraGridRow origRow = grid.ActiveRow;

            // BelowCell moves the active row down one row; if it did not change, the grid is at
            // its end and the walk stops.
            grid.PerformAction(UltraGridAction.BelowCell);

            UltraGridRow nextRow = grid.ActiveRow;

            if (object.ReferenceEquals(origRow, nextRow))
            {
                return;
            }

            // A non-data row such as a group-by row is stepped past by repeating the move, once
            // per such row.
            if (!nextRow.IsDataRow)
            {
                SelectNextDataRow(grid);
            }
        }

        public static void SelectPreviousDataRow(UltraGrid grid)
        {
            UltraGridRow origRow = grid.ActiveRow;

            grid.PerformAction(UltraGridAction.AboveCell);

            UltraGridRow nextRow = grid.ActiveRow;

            if (object.ReferenceEquals(origRow, nextRow))
            {
                return;
            }

            // Mirrors SelectNextDataRow upward, stopping when AboveCell leaves the active row
            // unchanged.
            if (!nextRow.IsDataRow)
            {
                SelectPreviousDataRow(grid);
            }
        }

        /// <summary>
        /// Swaps the active data row with its neighbour within the same parent collection, then
        /// renumbers priorityColName for every row in that collection; the column must exist in
        /// each row.
        /// </summary>
        public static void MoveActiveRow(UltraGridBase grid, bool up, string priorityColName)
        {
            bool down = !up;

            UltraGridRow row = grid.ActiveRow;

            if (row == null)
            {
                return;
            }

            if (!row.IsDataRow)
            {
                return;
            }

            int currIdx = row.Index;

            int moveToIdx = -1;

            RowsCollection parentCollection = row.ParentCollection;

            // This holds the count, so the last index is lastIdx - 1. Example: three rows, active
            // row at index 2, moving down returns here without change.
            int lastIdx = parentCollection.Count;

            if (up)  // move row up
            {
                if (currIdx <= 0)
                {
                    return;
                }
                else
                {
                    moveToIdx = currIdx - 1;
                }
            }

            if (down)  // move row down
            {
                if (currIdx >= (lastIdx - 1))
                {
                    return;
                }
                else
                {
                    moveToIdx = currIdx + 1;
                }
            }

            // move rows
            List<UltraGridRow> rows = new List<UltraGridRow>();

            // The local copy is swapped by hand so it matches the order Move produces, and the
            // priorities below follow that order.
            foreach (UltraGridRow r in parentCollection)
            {
                rows.Add(r);
            }

            UltraGridRow currentRow = rows[currIdx];

            UltraGridRow tempRow = rows[moveToIdx];

            rows[currIdx] = tempRow;

            rows[moveToIdx] = currentRow;

            parentCollection.Move(parentCollection[currIdx], moveToIdx);

            // update priorities
            for (int i = 0; i < rows.Count; i++)
            {
                // Priorities run 10, 20, 30 and on. Example: rows A, B, C with B moved up become
                // B, A, C, with B set to 10, A to 20 and C to 30.
                rows[i].Cells[priorityColName].Value = i * 10 + 10;
            }
        }
    }
}
