/*
 * Drives the static layout manager with real grids. The first test reorders and resizes the
 * columns of a registered grid, captures the layout and writes it as XML. It then reads that XML
 * back and applies it to a fresh grid on a new form. The second test unlocks layout editing and
 * types into the screen designer's control combo. The manager's grid list is reached through the
 * type, so each test clears it before registering its own grids.
 */
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Elvetix.Core.Win.UI.ElvetixLayoutManager;
using Infragistics.Win.UltraWinGrid;
using Xunit;
using LayoutManager = Elvetix.Core.Win.UI.ElvetixLayoutManager.ElvetixLayoutManager;

namespace Elvetix.Tests.CoreWinUI
{
    public class LayoutManagerTests
    {
        /// <summary>
        /// Builds a one-row Manifest table, binds it to a grid docked on the given form and
        /// registers the grid under GridID.ManifestItems. Both halves of the round-trip register
        /// the same ID, so the saved column settings have a matching grid to land on.
        /// </summary>
        private static UltraGrid NewManifestGrid(Form form)
        {
            var table = new DataTable("Manifest");
            table.Columns.Add("TrackingNumber");
            table.Columns.Add("Status");
            table.Columns.Add("Recipient");
            table.Rows.Add("1Z001", "Received", "Alice");
            var grid = new UltraGrid { Dock = DockStyle.Fill };
            form.Controls.Add(grid);
            grid.DataSource = table;
            LayoutManager.Grids.Add(new ElvetixGridControl(GridID.ManifestItems, grid));
            return grid;
        }

        [Fact]
        public void CapturesGridColumnsAndAppliesThemToANewForm()
        {
            string xml;
            using (var form = new Form())
            {
                LayoutManager.Clear();
                UltraGrid grid = NewManifestGrid(form);
                UltraGridBand band = grid.DisplayLayout.Bands[0];
                // Table order is TrackingNumber, Status, Recipient. Positions 0 to 2 turn that
                // into Recipient, TrackingNumber, Status, and the widths are set so the second
                // grid can show them only if the layout carried them.
                band.Columns["Recipient"].Header.VisiblePosition = 0;
                band.Columns["TrackingNumber"].Header.VisiblePosition = 1;
                band.Columns["Status"].Header.VisiblePosition = 2;
                band.Columns["TrackingNumber"].Width = 140;
                band.Columns["Recipient"].Width = 210;

                // The layout is captured with every capture setting, then written to XML held in
                // memory. The first form and its grid are disposed when this block ends, so only
                // the XML text crosses into the second block.
                ElvetixLayout captured = LayoutManager.CaptureLayout(LayoutManager.GetAllCaptureSettings());
                captured.Type = LayoutType.Receive;
                var sw = new StringWriter();
                var writer = new ElvetixLayoutXmlWriter(sw);
                writer.WriteLayout(captured);
                // Close comes before ToString so the writer has finished its output.
                writer.Close();
                xml = sw.ToString();
            }

            using (var form = new Form())
            {
                LayoutManager.Clear();
                UltraGrid grid = NewManifestGrid(form);
                // Exactly one layout is expected back, the one that was written.
                ElvetixLayout[] layouts = new ElvetixLayoutXmlReader().ReadLayouts(xml);
                Assert.Single(layouts);
                Assert.Equal(LayoutType.ReceiveUpdateScreen, layouts[0].Type);

                // Until this call the new grid still shows the table's column order. ApplyLayout
                // has to move the stored positions and widths onto it.
                LayoutManager.ApplyLayout(layouts[0]);

                UltraGridBand band = grid.DisplayLayout.Bands[0];
                Assert.Equal(0, band.Columns["Recipient"].Header.VisiblePosition);
                Assert.Equal(1, band.Columns["TrackingNumber"].Header.VisiblePosition);
                Assert.Equal(2, band.Columns["Status"].Header.VisiblePosition);
                Assert.Equal(140, band.Columns["TrackingNumber"].Width);
                Assert.Equal(210, band.Columns["Recipient"].Width);
                // Clearing here leaves no grid from a disposed form registered with the static
                // manager.
                LayoutManager.Clear();
            }
        }

        [Fact]
        public void ScreenDesignerControlComboTakesTypedTextThatNamesNoControl()
        {
            // UnlockLayout is expected to open exactly one ElvetixControlLayoutPropertiesDialog,
            // which the test then finds among the application's open forms.
            LayoutManager.Clear();
            LayoutManager.UnlockLayout();
            try
            {
                Form dialog = Application.OpenForms.OfType<ElvetixControlLayoutPropertiesDialog>().Single();
                // Find with searchAllChildren true looks for the combo by name anywhere in the
                // dialog's control tree.
                var combo = (Infragistics.Win.UltraWinEditors.UltraComboEditor)dialog.Controls.Find("cboAllControls", true).Single();
                // Text that names no control must read back unchanged; it must not be cleared or
                // replaced.
                combo.Text = "no such control";
                Assert.Equal("no such control", combo.Text);
            }
            finally
            {
                // The finally block locks layout editing again and clears the manager even when an
                // assertion fails.
                LayoutManager.LockLayout(false);
                LayoutManager.Clear();
            }
        }
    }
}
