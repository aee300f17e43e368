/*
 * A UserControl that shows a read-only text editor with a drop-down button and pops up an
 * UltraGrid holding the DataSource rows, grouped by GroupByMember and filtered through a filter
 * row. Activating a data row in the grid sets SelectedRow, which writes the formatted text into
 * the editor and stores that row's ValueMember value in _value. Setting Value or DataSource works
 * the other way: it activates the matching grid row and scans the raw data source through
 * ObjectWrapperEnumerator to rebuild the text. IsDroppedDown is set when the popup opens and is
 * cleared only by a 200 ms timer after it closes, so a click on the editor within that window
 * closes rather than reopens. ValueChanged is raised by the Value setter, by clicking a data cell
 * and by Return in the grid.
 */
using System;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinToolbars;
using System.Drawing;
using Infragistics.Win;
using System.Windows.Forms;
using System.Reflection;
using System.ComponentModel;
using System.Collections.Generic;
using System.Collections;

namespace TalriTia.Infragistics.Win.UltraGroupedDropDownList
{
    [DefaultEvent("ValueChanged")]
    public partial class UltraGroupedDropDownList : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Built in code rather than by the designer and hosted inside the popup tool, so it only
        /// shows while the popup is open.
        /// </summary>
        private UltraGrid grid;
        private PopupControlContainerTool popup;

        /// <summary>
        /// SetDisplayText replaces both placeholders literally; with group "Fruit" and display
        /// "Apple" the default format gives "Fruit/Apple".
        /// </summary>
        [DefaultValue("{{group}}/{{display}}")]
        public string DisplayFormat { get; set; } = "{{group}}/{{display}}";

        /// <summary>
        /// InitializeComponent must run first because the toolbars manager and editor it creates
        /// are used below, and the grid must exist before MaxDroppedHeight is set, since that
        /// setter writes grid.Height.
        /// </summary>
        public UltraGroupedDropDownList()
        {
            InitializeComponent();
            ultraTextEditor1.Cursor = Cursors.Hand;

            grid = new UltraGrid();
            // Every bound column starts hidden; Grid_InitializeLayout unhides only the
            // DisplayMember column.
            grid.DisplayLayout.NewColumnLoadStyle = NewColumnLoadStyle.Hide;
            grid.DisplayLayout.MaxColScrollRegions = 1;
            grid.DisplayLayout.MaxRowScrollRegions = 1;
            grid.DisplayLayout.ScrollBounds = ScrollBounds.ScrollToLastItem;
            grid.DisplayLayout.ScrollStyle = ScrollStyle.Immediate;
            // The grid's active row is kept apart from the binding position of the data source, so
            // picking a row moves only this control's selection.
            grid.SyncWithCurrencyManager = false;
            grid.InitializeLayout += Grid_InitializeLayout;
            grid.InitializeGroupByRow += Grid_InitializeGroupByRow;
            grid.ClickCell += Grid_ClickCell;
            grid.KeyDown += Grid_KeyDown;
            grid.AfterRowActivate += Grid_AfterRowActivate;
            grid.StyleSetName = "DropDownGridList";
            // A fresh Guid gives each instance its own tool key in the toolbars manager's Tools
            // collection.
            popup = new PopupControlContainerTool(Guid.NewGuid().ToString());
            ultraToolbarsManager1.Tools.Add(popup);
            popup.Control = grid;
            popup.BeforeToolDropdown += Popup_BeforeToolDropdown;
            popup.AfterToolDropdown += Popup_AfterToolDropdown;
            popup.AfterToolCloseup += Popup_AfterToolCloseup;
            ultraToolbarsManager1.UseFlatMode = DefaultableBoolean.True;

            IsDroppedDown = false;
            MaxDroppedHeight = 300;
            DroppedWidth = 0;

        }

        /// <summary>
        /// When no data row is active after opening, focus goes to the filter row so typing filters
        /// the list at once.
        /// </summary>
        private void Popup_AfterToolDropdown(object sender, ToolDropdownEventArgs e)
        {
            if (grid.ActiveRow == null || !grid.ActiveRow.IsDataRow)
            {
                //better to focus on a cell
                FocusFilterRow(grid);
            }
        }

        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        public string GroupByMember { get; set; }
        public int DroppedWidth { get; set; }

        private int _maxDroppedHeight;
        /// <summary>
        /// Values of zero or below are stored but leave the grid's current height unchanged.
        /// </summary>
        public int MaxDroppedHeight
        {
            get { return _maxDroppedHeight; }
            set
            {
                _maxDroppedHeight = value;
                if (value > 0) { grid.Height = value; }
            }
        }

        public bool IsDroppedDown { get; private set; }
        /// <summary>
        /// DisplayMember and ValueMember should be set before assigning this, since the layout and
        /// the lookups index columns by those names.
        /// </summary>
        public object DataSource
        {
            get { return grid.DataSource; }
            set
            {
                // Re-running the lookup with the current Value makes the text and the active row
                // agree with the new data.
                grid.DataSource = value;
                SelectValue(this.Value); // to be sure
            }
        }
        public override string Text
        {
            get { return ultraTextEditor1.Text; }
            // The editor text is not written directly: the first data row whose DisplayMember cell
            // text equals the value is activated, and Grid_AfterRowActivate then updates the text
            // and _value. With no match nothing changes.
            set
            {
                foreach (UltraGridRow row in grid.Rows.GetRowEnumerator(GridRowType.DataRow, null, null))
                {
                    if (row.IsDataRow && string.Equals(row.Cells[DisplayMember].Text, value))
                    {
                        grid.ActiveRow = row;
                        break;
                    }
                }

            }
        }
        private UltraGridRow _selectedRow;
        private object _value;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object Value
        {
            get { return _value; }
            set
            {
                // ValueChanged is raised on every assignment, even when the new value equals the
                // old one.
                _value = value;
                SelectValue(_value);
                OnValueChanged();
            }
        }

        /// <summary>
        /// Activating a matching grid row also runs Grid_AfterRowActivate, which reassigns _value
        /// from that row. The second pass compares against the _value field, reads the raw data
        /// source, and sets the text from the first item whose ValueMember equals it; on no match
        /// the text is left as it was.
        /// </summary>
        private void SelectValue(object value)
        {
            foreach (UltraGridRow row in grid.Rows.GetRowEnumerator(GridRowType.DataRow, null, null))
            {
                if (row.IsDataRow && object.Equals(row.Cells[ValueMember].Value, value))
                {
                    grid.ActiveRow = row;
                    break;
                }
            }

            if (this.DataSource != null)
            {
                var enumerator = new ObjectWrapperEnumerator(this.DataSource);
                if (enumerator.MoveTo(ValueMember, _value))
                {
                    SetDisplayText(enumerator.Current);
                }
            }
        }

        public event EventHandler ValueChanged;

        /// <summary>
        /// The editor drives the control's size, and the grid width follows the editor while
        /// DroppedWidth is zero.
        /// </summary>
        private void ultraTextEditor1_Resize(object sender, EventArgs e)
        {
            this.Size = ultraTextEditor1.Size;
            if (DroppedWidth == 0)
                grid.Width = ultraTextEditor1.Width;
        }


        /// <summary>
        /// Keeps the control exactly as tall as the editor, so the designer's 41-pixel height
        /// collapses to the editor's 21.
        /// </summary>
        private void UltraGroupedDropDownList_Resize(object sender, EventArgs e)
        {
            this.Height = ultraTextEditor1.Height;
        }

        private void Grid_InitializeGroupByRow(object sender, InitializeGroupByRowEventArgs e)
        {
            e.Row.Activation = Activation.NoEdit;
            // Convert.ToString turns a null group value into an empty caption.
            e.Row.Description = Convert.ToString(e.Row.Value);
        }

        private void Grid_ClickCell(object sender, ClickCellEventArgs e)
        {
            // The row was already selected through Grid_AfterRowActivate when the click activated
            // it, so this only raises the event and closes the popup.
            if (e.Cell.IsDataCell)
            {
                OnValueChanged();
                ClosePopup();
            }
        }

        private UltraGridRow SelectedRow
        {
            get { return _selectedRow; }
            // A null row clears the text without touching _value; otherwise the text is built from
            // the grid's active row and _value takes that row's ValueMember cell.
            set
            {
                _selectedRow = value;
                if (_selectedRow == null)
                {
                    ultraTextEditor1.Text = "";
                }
                else
                {
                    SetDisplayText(new ObjectWrapper(grid.ActiveRow));
                    _value = _selectedRow.Cells[ValueMember].Value;
                }
            }
        }

        private void SetDisplayText(ObjectWrapper wrapper)
        {
            // When GroupByMember is empty the group stays empty, so the default format yields
            // "/Apple".
            string group = String.Empty;
            if (!String.IsNullOrEmpty(this.GroupByMember))
            {
                group = Convert.ToString(wrapper.GetValue(this.GroupByMember));
            }
            string display = Convert.ToString(wrapper.GetValue(DisplayMember));
            string text = DisplayFormat.Replace("{{group}}", group);
            text = text.Replace("{{display}}", display);
            ultraTextEditor1.Text = text;
        }

        private void Grid_AfterRowActivate(object sender, EventArgs e)
        {
            // Group-by rows and the filter row leave the selection unchanged; only data rows
            // become SelectedRow.
            if (grid.ActiveRow != null && grid.ActiveRow.IsDataRow)
            {
                SelectedRow = grid.ActiveRow;
            }
            if (grid.ActiveRow.IsFilterRow)
            {
                // better if we focus a filter cell
                FocusFilterRow(grid);
            }
        }

        private void Grid_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
            // The local name shadows the grid field but refers to the same grid that raised the
            // event.
            var grid = sender as UltraGrid;
            var band = e.Layout.Bands[0];
            UltraGridColumn column = null;

            //banding
            e.Layout.ViewStyleBand = ViewStyleBand.OutlookGroupBy;

            // OutlookGroupBy groups rows while the group-by box is hidden, so grouping comes only
            // from the sorted column added below.
            e.Layout.GroupByBox.Hidden = true;
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;

            e.Layout.Override.RowSelectors = DefaultableBoolean.False;

            //filtering
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True;
            e.Layout.Override.FilterUIType = FilterUIType.FilterRow;
            e.Layout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains;

            // row selection 
            e.Layout.Override.SelectTypeRow = SelectType.None;

            // display configuration
            band.ColHeadersVisible = false;


            column = band.Columns[this.DisplayMember];
            column.Hidden = false;
            column.CellActivation = Activation.ActivateOnly;
            column.CellClickAction = CellClickAction.RowSelect;

            if (!String.IsNullOrEmpty(this.GroupByMember))
            {
                column = band.Columns[this.GroupByMember];
                column.Hidden = true;
                // Arguments: not descending, and true to group by this column, which yields one
                // group-by row per distinct group value.
                band.SortedColumns.Add(column.Key, false, true);
            }

            // Expands every group so all data rows are visible when the popup opens.
            grid.Rows.ExpandAll(true);

            // Runs the value lookup again now that the grid has rows; it also raises ValueChanged.
            Value = Value; // to be sure
        }

        private void ultraTextEditor1_BeforeEnterEditMode(object sender, CancelEventArgs e)
        {
            // don't allow entering text
            e.Cancel = true;
        }

        /// <summary>
        /// Up and Down are marked handled so the grid's own navigation does not also move the
        /// active row.
        /// </summary>
        private void Grid_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.SelectPreviousDataRow(grid); // will trigger the AfterRowActivate event
                        e.Handled = true;
                        break;
                    }
                case Keys.Down:
                    {
                        TalriTia.Infragistics.Win.UltraWinGrid.UltraGridHelper.SelectNextDataRow(grid); // will trigger the AfterRowActivate event
                        e.Handled = true;
                        break;
                    }
                case Keys.Return:
                    {
                        // The selection was already applied as rows were activated, so Return only
                        // closes the popup and raises ValueChanged.
                        ClosePopup();
                        e.Handled = true;
                        OnValueChanged();
                        break;
                    }
                case Keys.Tab:
                    {
                        e.Handled = true;
                        ClosePopup();
                        // Shift+Tab moves focus backwards and Tab forwards.
                        var isForward = !e.Shift;
                        // from the parent, not the grid, otherwise the focus won't move outside of the control parent
                        this.Parent.SelectNextControl(this, isForward, true, false, true);
                        break;
                    }
            }
        }

        private void ultraTextEditor1_MouseClick(object sender, MouseEventArgs e)
        {
            if (!IsDroppedDown)
            {
                DropDown();
            }
            else
            {
                ClosePopup();
            }
        }

        public void DropDown()
        {
            // The x position aligns the grid's right edge with the editor's: an editor 252 wide at
            // Left 0 with a 400-wide grid gives x = -148, so the popup extends leftwards, directly
            // below the editor.
            Point location = this.PointToScreen(new Point(ultraTextEditor1.Width - grid.Width + ultraTextEditor1.Left, ultraTextEditor1.Bottom));
            popup.ShowPopup(location);
        }

        private void ClosePopup()
        {
            popup.ClosePopup();
        }

        private void Popup_BeforeToolDropdown(object sender, BeforeToolDropdownEventArgs e)
        {
            IsDroppedDown = true;
            // Filtering or arrow keys may have left another row active; this restores the stored
            // selection before the popup shows.
            if (SelectedRow != null && !SelectedRow.IsActiveRow)
            {
                this.grid.ActiveRow = SelectedRow;
            }
        }

        private void Popup_AfterToolCloseup(object sender, ToolDropdownEventArgs e)
        {
            // IsDroppedDown stays true for 200 ms after closing, so the mouse click that closed
            // the popup toggles it shut instead of reopening it.
            timerReopenDelay.Interval = 200;
            timerReopenDelay.Enabled = true;
        }

        private void timerReopenDelay_Tick(object sender, EventArgs e)
        {
            timerReopenDelay.Enabled = false;
            IsDroppedDown = false;
        }

        /// <summary>
        /// Activates the first filter cell and enters edit mode so typed text goes into the filter;
        /// does nothing when the filter row has no cells.
        /// </summary>
        private static void FocusFilterRow(UltraGrid grid)
        {
            if (grid.Rows.FilterRow.Cells.Count > 0)
            {
                grid.Rows.FilterRow.Cells[0].Activate();
                grid.PerformAction(UltraGridAction.EnterEditMode);
            }
        }

        private void ultraTextEditor1_KeyDown(object sender, KeyEventArgs e)
        {
            // Space and Down open the popup whether or not it is already open.
            switch (e.KeyCode)
            {
                case Keys.Space:
                case Keys.Down:
                    {
                        this.DropDown();
                        break;
                    }
            }
        }

        private void OnValueChanged()
        {
            if (ValueChanged != null)
                ValueChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// Every GetEnumerator call returns the same enumerator instance, so a second enumeration
        /// resumes where the first stopped unless Reset is called.
        /// </summary>
        private class ObjectWrapperEnumerable : IEnumerable<ObjectWrapper>
        {
            ObjectWrapperEnumerator _enumerator;
            public ObjectWrapperEnumerable(object obj)
            {
                _enumerator = new ObjectWrapperEnumerator(obj);
            }

            public IEnumerator<ObjectWrapper> GetEnumerator()
            {
                return _enumerator;
            }

            IEnumerator IEnumerable.GetEnumerator()
            {
                return _enumerator;
            }
        }

        private class ObjectWrapperEnumerator : IEnumerator<ObjectWrapper>
        {
            IEnumerator _enumerator;
            IEnumerable _enumerable;
            
            public ObjectWrapperEnumerator(object obj)
            {
                // DataTable and DataSet are checked before IEnumerable because neither implements
                // IEnumerable itself; a DataSet contributes only its first table's rows.
                if (obj is System.Data.DataTable)
                {
                    _enumerable = ((System.Data.DataTable)obj).Rows;
                }
                else if (obj is System.Data.DataSet)
                {
                    _enumerable = ((System.Data.DataSet)obj).Tables[0].Rows;
                }
                else if (obj is System.Data.DataView)
                {
                    _enumerable = (System.Data.DataView)obj;
                }
                else if (obj is IEnumerable)
                {
                    _enumerable = (IEnumerable)obj;
                }
                else
                {
                    throw new ArgumentException("Not a valid Enumerable type", "obj");
                }

                _enumerator = _enumerable.GetEnumerator();
            }

            public ObjectWrapper Current
            {
                // Wraps the underlying item in a new ObjectWrapper on each access.
                get { return new ObjectWrapper(_enumerator.Current); }
            }

            object IEnumerator.Current
            {
                get { return this.Current; }
            }

            public void Dispose()
            { }

            public bool MoveNext()
            {
                return _enumerator.MoveNext();
            }

            /// <summary>
            /// Searches forward from the current position and stops at the first item whose named
            /// value equals valueToFind; on false the enumerator is left at the end. SelectValue
            /// creates a fresh enumerator for each search, so it starts from the first item.
            /// </summary>
            public bool MoveTo(string name, object valueToFind)
            {
                while (this.MoveNext())
                {
                    if (object.Equals(this.Current.GetValue(name), valueToFind))
                        return true;
                }

                return false;
            }
            
            public void Reset()
            {
                _enumerator.Reset();
            }
        }

        private class ObjectWrapper
        {
            public ObjectWrapper(object obj)
            {
                SourceObject = obj;
            }
            public object SourceObject { get; private set; }

            /// <summary>
            /// Null and DBNull items give null, data rows and grid rows are read by column name,
            /// and any other object by a public instance property matched case-insensitively, so
            /// "displayname" finds DisplayName; a missing property throws ArgumentException.
            /// </summary>
            public object GetValue(string name)
            {
                if (SourceObject == null || Convert.IsDBNull(SourceObject))
                    return null;
                if (SourceObject is System.Data.DataRow)
                    return ((System.Data.DataRow)SourceObject)[name];
                if (SourceObject is System.Data.DataRowView)
                    return ((System.Data.DataRowView)SourceObject)[name];
                if (SourceObject is UltraGridRow)
                    return ((UltraGridRow)SourceObject).Cells[name].Value;

                PropertyInfo prop;
                prop = SourceObject.GetType().GetProperty(name, BindingFlags.Public | BindingFlags.Instance | BindingFlags.GetProperty | BindingFlags.IgnoreCase);
                if (prop == null)
                    throw new ArgumentException(string.Format("A property with name '{0}' does not exist on objects of type {1}", name, SourceObject.GetType().Name), "name");

                return prop.GetValue(SourceObject, null);

            }
        }

    }
}
