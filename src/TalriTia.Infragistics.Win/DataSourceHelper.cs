/*
 * Matches the casing of DataTable and DataSet names to the keys of an UltraGrid's bands and
 * columns, then binds the data. A DataTable is matched against band 0. A DataSet is matched
 * relation by relation against the layout's bands or, with no relations, through its first table.
 * Each data column is compared to the band column keys ignoring case and takes the key's exact
 * spelling.
 */
using System;
using System.Data;
using Infragistics.Win.UltraWinGrid;

namespace TalriTia.Infragistics.Win
{
    public static class DataSourceHelper
    {
        public static void SetDataSource(UltraGridBase grid, object dataSource)
        {
            // Renaming runs before the assignment, so the data already carries the grid's key
            // casing when the grid binds to it.
            UpdateDataColumnNameCasing(grid, dataSource);
            grid.DataSource = dataSource;
            grid.Refresh();
        }

        public static void UpdateDataColumnNameCasing(UltraGridBase grid, object dataSource)
        {
            // Any other source type is left untouched.
            if (dataSource is DataTable)
            {
                UpdateDataColumnNameCasing(grid, (DataTable)dataSource);
                return;
            }

            if (dataSource is DataSet)
            {
                UpdateDataColumnNameCasing(grid, (DataSet)dataSource);
                return;
            }
        }

        public static void UpdateDataColumnNameCasing(UltraGridBase grid, DataTable dt)
        {
            UpdateDataColumnNameCasing(UltraWinGrid.UltraGridHelper.GetBand(grid, 0), dt);
        }

        /// <summary>
        /// Gives each data column the casing of the band column
        /// whose key matches its name regardless of casing
        /// </summary>
        public static void UpdateDataColumnNameCasing(UltraGridBand band, DataTable dt)
        {
            if (band == null || dt == null)
                return;

            foreach (DataColumn dc in dt.Columns)
            {
                foreach (UltraGridColumn col in band.Columns)
                {
                    // Example: a data column named "custid" and a band column keyed "CustId"
                    // match, so the data column becomes "CustId"; the break stops at the first
                    // matching key.
                    if (dc.ColumnName.Equals(col.Key, StringComparison.OrdinalIgnoreCase))
                    {
                        dc.ColumnName = col.Key;
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Gives the tables, relations and columns of the data set the casing
        /// of the matching band and column keys in the grid layout
        /// </summary>
        public static void UpdateDataColumnNameCasing(UltraGridBase grid, DataSet ds)
        {
            if (ds.Relations.Count > 0)
            {
                foreach (DataRelation rl in ds.Relations)
                {
                    // The serialized band collection is used when it holds entries, otherwise the
                    // live bands.
                    var bands = grid.DisplayLayout.BandsSerializer.Count == 0 ?
                        grid.DisplayLayout.Bands : grid.DisplayLayout.BandsSerializer;

                    foreach (UltraGridBand band in bands)
                    {
                        // A band keyed after the parent table renames that table and its columns;
                        // a band keyed after the relation name renames the child table's columns
                        // instead.
                        if (rl.ParentTable.TableName.Equals(band.Key, StringComparison.OrdinalIgnoreCase))
                        {
                            rl.ParentTable.TableName = band.Key;
                            UpdateDataColumnNameCasing(band, rl.ParentTable);
                        }
                        else if (rl.RelationName.Equals(band.Key, StringComparison.OrdinalIgnoreCase))
                        {
                            rl.RelationName = band.Key;
                            UpdateDataColumnNameCasing(band, rl.ChildTable);
                        }
                    }
                }
            }
            else
            {
                // Without relations only the first table is handled, matched against band 0.
                UpdateDataColumnNameCasing(grid, ds.Tables[0]);
            }
        }

    }
}
