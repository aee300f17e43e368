/*
 * Binds a four-row table to a grid on a shown form, selects rows 3 and then 1, and makes row 1
 * active. GetActiveAndSelectedDataRows must return those two rows in that order, and
 * GetBoundDataRow must find the grid row bound to a given DataRow.
 */
using System.Data;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using TalriTia.Infragistics.Win.UltraWinGrid;
using Xunit;

namespace Elvetix.Tests.InfragisticsWin
{
    public class UltraGridHelperTests
    {
        [Fact]
        public void ActiveAndSelectedDataRowsAreTheRowsTheUserPicked()
        {
            var table = new DataTable("Items");
            table.Columns.Add("Id", typeof(int));
            table.Columns.Add("Name", typeof(string));
            // Id is the row count at insert time, so ids run from 0 to 3 and match the row
            // indexes.
            foreach (var name in new[] { "a", "b", "c", "d" }) table.Rows.Add(table.Rows.Count, name);

            using (var form = new Form())
            {
                var grid = new UltraGrid { Dock = DockStyle.Fill };
                form.Controls.Add(grid);
                // The form is shown and DoEvents pumps messages so the grid has built its rows
                // before they are indexed.
                form.Show();
                grid.DataSource = table;
                Application.DoEvents();

                grid.Selected.Rows.Add(grid.Rows[3]);
                grid.Selected.Rows.Add(grid.Rows[1]);
                grid.ActiveRow = grid.Rows[1];
                Application.DoEvents();

                UltraGridRow[] rows = UltraGridHelper.GetActiveAndSelectedDataRows(grid);

                // Row 1 is both selected and active but appears once, after row 3, which was
                // selected first.
                Assert.Equal(2, rows.Length);
                Assert.Same(table.Rows[3], ((DataRowView)rows[0].ListObject).Row);
                Assert.Same(table.Rows[1], ((DataRowView)rows[1].ListObject).Row);
                Assert.Equal("c", UltraGridHelper.GetBoundDataRow(grid, table.Rows[2]).Cells["Name"].Value);
            }
        }
    }
}
