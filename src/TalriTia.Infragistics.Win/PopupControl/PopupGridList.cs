/*
 * Shows an UltraGrid as a popup drop-down list positioned against an owner control. The caller
 * sets DisplayMember, ValueMember and IconMember, then DataSource. The layout handler shows only
 * the display column, below a filter row that matches with Contains, and the row handler puts each
 * row's icon into its display cell. On opening, the popup clears the filter, sizes its host form
 * to the measured grid height (at most half the screen) and opens it below or above the owner.
 * Arrow keys move the active row, which AfterRowActivate copies into SelectedRow. Enter, or a
 * click on a data cell, raises ItemSelected and closes the popup, and SelectedValue reads the
 * ValueMember cell of SelectedRow.
 */
using System;
using System.Linq;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.Misc;
using System.Windows.Forms;
using TalriTia.Infragistics.Win.UltraWinGrid;
using Infragistics.Win;
using Infragistics.Win.UltraWinToolbars;

namespace TalriTia.Infragistics.Win.PopupControl
{
    public class PopupGridList : UltraPopupControlContainer
    {
        /// <summary>
        /// Created in the constructor and owned by this container as its PopupControl.
        /// </summary>
        private UltraGrid _grid;

        public PopupGridList(Control popupOwner)
        {
            PopupOwner = popupOwner;
            _grid = new UltraGrid();
            _grid.Width = 240;
            _grid.Height = 300;
            // Bound columns start hidden; InitializeLayout unhides only the DisplayMember column.
            _grid.DisplayLayout.NewColumnLoadStyle = NewColumnLoadStyle.Hide;
            _grid.DisplayLayout.MaxColScrollRegions = 1;
            _grid.DisplayLayout.MaxRowScrollRegions = 1;
            _grid.DisplayLayout.ScrollBounds = ScrollBounds.ScrollToLastItem;
            _grid.DisplayLayout.ScrollStyle = ScrollStyle.Immediate;
            // Keeps the grid's active row independent of the data source's currency position.
            _grid.SyncWithCurrencyManager = false;
            _grid.ClickCell += new ClickCellEventHandler(Grid_ClickCell);
            _grid.KeyDown += new KeyEventHandler(Grid_KeyDown);
            _grid.AfterRowActivate += new EventHandler(Grid_AfterRowActivate);
            _grid.StyleSetName = "DropDownGridList";
            _grid.InitializeLayout += new InitializeLayoutEventHandler(Grid_InitializeLayout);
            _grid.InitializeRow += new InitializeRowEventHandler(Grid_InitializeRow);
            this.PopupControl = _grid;
        }

        /// <summary>
        /// Used to position the popup and to pick the screen whose size limits it.
        /// </summary>
        public System.Windows.Forms.Control PopupOwner { get; private set; }

        /// <summary>
        /// SelectedRow follows the active row; filter rows, group-by rows and no active row all
        /// give null.
        /// </summary>
        private void Grid_AfterRowActivate(object sender, EventArgs e)
        {
            if (_grid.ActiveRow != null && _grid.ActiveRow.IsDataRow)
            {
                SelectedRow = _grid.ActiveRow;
            }
            else
            {
                SelectedRow = null;
            }
        }


        /// <summary>
        /// Item icon member name
        /// </summary>
        public string IconMember { get; set; }

        /// <summary>
        /// Hover icon member name
        /// </summary>
        public string IconHoverMember { get; set; }

        /// <summary>
        /// Display member name
        /// </summary>
        public string DisplayMember { get; set; }

        /// <summary>
        /// Value member name
        /// </summary>
        public string ValueMember { get; set; }

        public UltraGridRow SelectedRow { get; private set; }

        /// <summary>
        /// Null while no data row is active; ValueMember must name a column of the row.
        /// </summary>
        public object SelectedValue
        {
            get 
            {
                if (SelectedRow != null)
                {
                    return SelectedRow.Cells[ValueMember].Value;
                }
                return null;
            }
        }

        /// <summary>
        /// The filter row has cells only when filtering is on, as InitializeLayout sets it. Its
        /// text is cleared before measuring, so the height counts the unfiltered rows.
        /// </summary>
        protected override void OnOpened(EventArgs e)
        {
            if (_grid.Rows.FilterRow.Cells.Count > 0)
            {
                var cell = _grid.Rows.FilterRow.Cells[DisplayMember];
                cell.Activate();
                _grid.PerformAction(UltraGridAction.EnterEditMode);
                cell.Value = string.Empty;
            } 
            
            // Only the host form's height and top are set here; its width and left stay as they
            // are.
            var height = GetGridMeasuredHeight(_grid);
            var form = this.PopupControl.FindForm();


            form.Height = height;
            SetPopupLocation(form);
            if (_grid.Rows.FilterRow.Cells.Count > 0)
            { 
                // The filter cell is activated again after resizing and moving, so typing goes on
                // filtering.
                _grid.Rows.FilterRow.Cells[DisplayMember].Activate();
                _grid.PerformAction(UltraGridAction.EnterEditMode);
            }
            base.OnOpened(e);
        }

        /// <summary>
        /// Opens below the owner when the owner's bottom is in the upper half of the screen or the
        /// popup fits below it; otherwise it opens above. Example: screen 1080, owner bottom 800,
        /// popup 300 — 800 &gt; 540 and 1100 ≥ 1080, so Top = owner top − 300.
        /// </summary>
        private void SetPopupLocation(Form popup)
        {
            var ownerBounds = PopupOwner.RectangleToScreen(new System.Drawing.Rectangle(System.Drawing.Point.Empty, PopupOwner.Size));

            int screenHeight = Screen.FromControl(PopupOwner).Bounds.Height;

            if (ownerBounds.Bottom <= screenHeight / 2
                || popup.Height + ownerBounds.Bottom < screenHeight)
            {
                popup.Top = ownerBounds.Bottom;
            }
            else
            {
                popup.Top = ownerBounds.Top - popup.Height;
            }
        }

        /// <summary>
        /// Up and Down are handed to UltraGridHelper and marked handled, so the grid's own key
        /// handling is skipped. Enter selects the active item, and other keys, such as typing into
        /// the filter cell, reach the grid.
        /// </summary>
        void Grid_KeyDown(object sender, KeyEventArgs e)
        {
            var grid = sender as UltraGrid;
            switch (e.KeyCode)
            {
                case Keys.Up:
                    UltraGridHelper.SelectPreviousDataRow(grid);
                    e.Handled = true;
                    break;
                case Keys.Down:
                    UltraGridHelper.SelectNextDataRow(grid);
                    e.Handled = true;
                    break;
                case Keys.Enter:
                    e.Handled = true;
                    OnItemSelected();
                    break;
            }
        }

        void Grid_ClickCell(object sender, ClickCellEventArgs e)
        {
            // Clicks on the filter row or on group-by rows do not select anything.
            if (e.Cell.Row.IsDataRow)
            {
                OnItemSelected();
            }
        }

        /// <summary>
        /// When IconMember is empty the image is set to null, clearing any earlier icon on that
        /// cell.
        /// </summary>
        private void Grid_InitializeRow(object sender, InitializeRowEventArgs e)
        {
            if (e.Row.IsDataRow)
            {
                var cell = e.Row.Cells[this.DisplayMember];
                object image = null;
                if (!string.IsNullOrEmpty(IconMember))
                {
                    image = e.Row.Cells[IconMember].Value;
                }

                cell.Appearance.Image = image;
            }
        }

        /// <summary>
        /// Outlook group-by view with its box hidden, a filter row whose default operator is
        /// Contains so typing matches substrings, and no row selectors, row selection or column
        /// headers.
        /// </summary>
        void Grid_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
            var band = e.Layout.Bands[0];
            e.Layout.ViewStyleBand = ViewStyleBand.OutlookGroupBy;
            e.Layout.GroupByBox.Hidden = true;
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;
            e.Layout.Override.RowSelectors = DefaultableBoolean.False;
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True;
            e.Layout.Override.FilterUIType = FilterUIType.FilterRow;
            e.Layout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains;
            e.Layout.Override.SelectTypeRow = SelectType.None;
            e.Layout.Override.BorderStyleCell = UIElementBorderStyle.None;
            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.None;
            band.ColHeadersVisible = false;
            var col = band.Columns[DisplayMember];
            col.Hidden = false;
            // NoEdit activation keeps display cells read-only, so a click reaches ClickCell and
            // closes the popup rather than starting an edit.
            col.CellActivation = Activation.NoEdit;
            col.CellClickAction = CellClickAction.EditAndSelectText;
        }

        /// <summary>
        /// Assigning this runs the layout and row handlers, which read DisplayMember and
        /// IconMember, so those must be set first.
        /// </summary>
        public object DataSource
        {
            get
            {
                return _grid.DataSource;
            }
            set
            {
                _grid.DataSource = value;
            }
        }

        /// <summary>
        /// Handlers run before Close, so they can still read SelectedRow and SelectedValue.
        /// </summary>
        protected void OnItemSelected()
        {
            if (this.ItemSelected != null)
            {
                this.ItemSelected(this,new EventArgs());
            }
            this.Close();
        }

        public event EventHandler ItemSelected;

        /// <summary>
        /// 取得特定行的高度
        /// </summary>
        private static int GetRowHeight(UltraGrid grid, UltraGridRow row)
        {
            // A row's own height counts only when it is visible; an expanded row with child rows
            // adds each child band's height.
            int height = 0;

            if (!row.Hidden && row.VisibleIndex != -1)
            {
                height += row.Height;
            }

            if (null != row.ChildBands && 
                row.ChildBands.HasChildRows && 
                row.IsExpanded)
            {
                foreach (UltraGridChildBand childBand in row.ChildBands)
                {
                    height += PopupGridList.GetBandHeight(grid, childBand);
                    if (!row.IsGroupByRow)
                    {
                        // Each child band also adds the tallest column header of the parent row's
                        // band, except under group-by rows.
                        int largestColumnHeight =
                            PopupGridList.GetLargestColumnHeight(row.Band);
                        height += largestColumnHeight;
                    }
                }
            }

            return height;
        }


        /// <summary>
        /// Finds the height of a particular band not bound by screen height
        /// </summary>
        private static int GetBandHeight(UltraGrid grid, UltraGridChildBand band)
        {
            // Band spacing and headers are counted only when the band has rows; each row then goes
            // back through GetRowHeight, so nested bands are summed depth-first.
            int bandHeight = 0;

            // Only add column header and space if at least one row
            if (band.Rows.All.Length > 0)
            {
                bandHeight +=
                grid.DisplayLayout.Bands.Layout.InterBandSpacing;

                if (band.Band.HeaderVisible)
                {
                    bandHeight += band.Band.Header.Height;
                }

                if (band.Band.ColHeadersVisible)
                {
                    int largestColumnHeight =
                        PopupGridList.GetLargestColumnHeight(band.Band);
                    bandHeight += largestColumnHeight;
                }
            }

            foreach (UltraGridRow row in band.Rows.All)
            {
                bandHeight += PopupGridList.GetRowHeight(grid, row);
            }

            return bandHeight;
        }

        /// <summary>
        /// Found the height of the ultragrid
        /// </summary>
        private static int GetGridMeasuredHeight(UltraGrid grid, bool boundByScreenHeight = true)
        {
            // Sums the top band's header and column headers, the filter row and every top-level
            // row (children included through GetRowHeight), then adds 5% and caps at half the
            // screen.
            int height = 0;

            // Side effect: a visible group-by box is switched to compact style, though its height
            // is not added.
            if (!grid.DisplayLayout.GroupByBox.Hidden)
            {
                grid.DisplayLayout.GroupByBox.Style =
                    GroupByBoxStyle.Compact;
            }

            var band = grid.DisplayLayout.Bands[0];

            if (band.HeaderVisible)
            {
                height += grid.DisplayLayout.Bands[0].Header.Height;
            }

            if (band.ColHeadersVisible)
            {
                int largestColumnHeight =
                    PopupGridList.GetLargestColumnHeight(band);
                height += largestColumnHeight;
            }

            if (band.Layout.Override.AllowRowFiltering == DefaultableBoolean.True)
            {
                height += grid.Rows.FilterRow.Height;
            }

            foreach (UltraGridRow row in grid.Rows)
            {
                height += PopupGridList.GetRowHeight(grid, row);
            }

            // Example: filter row 20 plus 10 rows of 20 gives 220, and 220 × 1.05 = 231; the cast
            // truncates any fraction.
            height = (int)(height * 1.05);


            if (boundByScreenHeight)
            {
                // On a 1080-pixel-high screen the cap is 540, and any taller list scrolls inside
                // the popup.
                int halfScreenHeight = System.Windows.Forms.Screen.FromControl(grid).Bounds.Height / 2;

                if (height > halfScreenHeight)
                {
                    height = halfScreenHeight;
                }
            }

            return height;
        }

        /// <summary>
        /// Return the height of the tallest column header
        /// </summary>
        private static int GetLargestColumnHeight(UltraGridBand band)
        {
            // Checks every column in the band, hidden ones included, and returns 0 for a band with
            // no columns.
            int maxHeight = 0;

            foreach (UltraGridColumn col in band.Columns)
            {
                if (col.Header.SizeResolved.Height > maxHeight)
                {
                    maxHeight = col.Header.SizeResolved.Height;
                }
            }
            return maxHeight;
        }
    }
}
