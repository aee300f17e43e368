// Stand-in for Infragistics UltraWinGrid (the grid and combo controls over DataGridView/ComboBox): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Imitates the grid and combo over a DataGridView and a ComboBox. UltraGridBase resolves the
    /// data source with ListBindingHelper into bands and columns and raises InitializeLayout. It
    /// then fills the rows, reusing the row object of each list item still present and applying
    /// column filters, sorted columns and group-by levels, and list change notices rebuild them.
    /// View updates are queued with BeginInvoke once the handle exists and are held off while a
    /// bind runs. UltraGrid clears and refills its DataGridView on each sync, with its syncing flag
    /// keeping view events and model updates from echoing into each other; UltraCombo lists the
    /// data rows as combo items, and UltraGridPrintDocument prints the visible rows page by page.
    /// </summary>
    public class CardCaptionUIElement : UIElement { public CardCaptionUIElement(UIElement parent) : base(parent) { } }

    /// <summary>What the grid and the combo share: binding the data source to bands and rows.</summary>
    public abstract class UltraGridBase : Control, ISupportInitialize
    {
        object dataSource;
        string dataMember;
        bool initializing, binding, syncPending;
        IEnumerable boundList;
        IBindingList notifier;
        UltraGridRow activeRow;
        internal readonly Dictionary<string, bool> GroupExpanded = new Dictionary<string, bool>();

        protected UltraGridBase()
        {
            DisplayLayout = new UltraGridLayout(this);
            Rows = new RowsCollection(null, null);
            MainElement = new UIElement(this, p => HitTest(p) ?? MainElement);
        }
        public UltraGridLayout DisplayLayout { get; }
        public RowsCollection Rows { get; }
        internal UIElement MainElement { get; }
        public bool SyncWithCurrencyManager { get; set; } = true;
        public string StyleSetName { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public IUIElementDrawFilter DrawFilter { get; set; }

        public event InitializeLayoutEventHandler InitializeLayout;
        public event InitializeRowEventHandler InitializeRow;
        public event InitializeGroupByRowEventHandler InitializeGroupByRow;

        public object DataSource { get => dataSource; set { dataSource = value; Bind(); } }
        public string DataMember { get => dataMember; set { dataMember = value; Bind(); } }
        public void SetDataBinding(object source, string member) { dataSource = source; dataMember = member; Bind(); }
        public void DataBind() { Bind(); }

        public virtual UltraGridRow ActiveRow { get => activeRow; set => activeRow = value; }
        public virtual UltraGridCell ActiveCell { get; set; }

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; if (dataSource != null) Bind(); }
        /// <summary>
        /// BeginUpdate does nothing here and EndUpdate only queues a resync, whereas in
        /// Infragistics the pair suspends the grid's painting until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { LayoutChanged(); }

        protected virtual UIElement HitTest(Point p) { return null; }
        internal virtual void OnCellValueSet(UltraGridCell cell) { if (notifier == null) LayoutChanged(); }
        protected virtual void SyncView() { }

        /// <summary>Asks for the view to be brought in step with the model once the current work is done.</summary>
        internal void LayoutChanged()
        {
            if (syncPending || binding) return;
            if (!IsHandleCreated) return;
            syncPending = true;
            BeginInvoke((Action)(() => { syncPending = false; SyncView(); }));
        }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); SyncView(); }
        public override void Refresh() { if (notifier == null && boundList != null) RebuildRows(false); SyncView(); base.Refresh(); }

        static bool IsListProperty(PropertyDescriptor p) { return typeof(IList).IsAssignableFrom(p.PropertyType) && !p.PropertyType.IsArray; }

        IEnumerable ResolveList()
        {
            if (dataSource == null) return null;
            var ds = dataSource as DataSet;
            if (ds != null && string.IsNullOrEmpty(dataMember)) return ds.Tables.Count > 0 ? ds.Tables[0].DefaultView : null;
            return ListBindingHelper.GetList(dataSource, dataMember) as IEnumerable;
        }
        string ListName(IEnumerable list)
        {
            var dv = list as DataView;
            if (dv != null) return dv.Table?.TableName ?? "";
            if (!string.IsNullOrEmpty(dataMember)) return dataMember;
            return (list as ITypedList)?.GetListName(null) ?? list?.GetType().Name ?? "";
        }

        /// <summary>Builds the bands and columns from the data source, raises InitializeLayout, then makes the rows.</summary>
        void Bind()
        {
            if (initializing) return;
            if (notifier != null) notifier.ListChanged -= OnListChanged;
            notifier = null;
            boundList = ResolveList();
            var layout = DisplayLayout;
            var old = layout.Bands.ToList();
            layout.Bands.Clear();
            if (boundList != null)
            {
                binding = true;
                try
                {
                    var key = ListName(boundList);
                    var band0 = FindBand(old, key) ?? FindBand(layout.BandsSerializer.ToList(), key) ?? old.FirstOrDefault(b => b != layout.Placeholder) ?? layout.BandsSerializer.FirstOrDefault() ?? old.FirstOrDefault() ?? new UltraGridBand(key, -1);
                    band0.Key = key;
                    AddBand(band0, null, null, new PropertyDescriptor[0], old, 0);
                    notifier = boundList as IBindingList;
                    if (notifier != null) notifier.ListChanged += OnListChanged;
                    Rows.List.Clear(); // the old list's rows must not meet the new columns (PerformAutoResize in InitializeLayout)
                    InitializeLayout?.Invoke(this, new InitializeLayoutEventArgs(layout));
                }
                finally { binding = false; }
            }
            if (layout.Bands.Count == 0) layout.Bands.Add(old.FirstOrDefault() ?? new UltraGridBand("", -1));
            Rows.List.Clear();
            ActiveRow = null;
            RebuildRows(false);
        }

        UltraGridBand FindBand(List<UltraGridBand> bands, string key) { return bands.FirstOrDefault(b => string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)); }

        void AddBand(UltraGridBand band, UltraGridBand parent, PropertyDescriptor childProp, PropertyDescriptor[] path, List<UltraGridBand> old, int depth)
        {
            band.ParentBand = parent;
            band.ChildProperty = childProp;
            DisplayLayout.Bands.Add(band);
            foreach (var c in band.Columns) c.Property = null;
            var props = ListBindingHelper.GetListItemProperties(boundList, path);
            foreach (PropertyDescriptor p in props)
            {
                if (IsListProperty(p))
                {
                    if (depth >= 4) continue;
                    var child = FindBand(old, p.Name) ?? FindBand(DisplayLayout.BandsSerializer.ToList(), p.Name) ?? new UltraGridBand(p.Name, -1);
                    AddBand(child, band, p, path.Concat(new[] { p }).ToArray(), old, depth + 1);
                }
                else
                {
                    var col = band.Columns.Exists(p.Name) ? band.Columns[p.Name] : null;
                    if (col == null)
                    {
                        col = band.Columns.Add(p.Name);
                        col.Hidden = DisplayLayout.NewColumnLoadStyle == NewColumnLoadStyle.Hide;
                    }
                    col.Property = p;
                }
            }
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (InvokeRequired) { BeginInvoke((Action)(() => OnListChanged(sender, e))); return; }
            if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < notifier.Count)
            {
                var item = notifier[e.NewIndex];
                var row = Rows.Descendants().FirstOrDefault(r => r.IsDataRow && Equals(ItemKey(r.ListObject), ItemKey(item)));
                if (row != null) { row.ListObject = item; FireInitializeRow(row, true); LayoutChanged(); return; }
            }
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted) { Bind(); return; }
            RebuildRows(false);
        }

        static object ItemKey(object item) { return (item as DataRowView)?.Row ?? item; }

        /// <summary>Makes the top rows again from the list: keeps the row objects of items still there, filters, sorts and groups.</summary>
        internal void RebuildRows(bool unused)
        {
            if (binding) return;
            if (DisplayLayout.Bands.Count == 0 || boundList == null) { Rows.List.Clear(); LayoutChanged(); return; }
            var band0 = DisplayLayout.Bands[0];
            Rows.Band = band0;
            var old = new Dictionary<object, UltraGridRow>();
            foreach (var r in Rows.Descendants().Where(r => r.IsDataRow)) old[ItemKey(r.ListObject)] = r;
            FillRows(Rows, boundList, band0, old);
            var present = new HashSet<UltraGridRow>(Rows.Descendants());
            if (ActiveRow != null && !present.Contains(ActiveRow) && !ActiveRow.IsFilterRow) ActiveRow = null;
            var grid = this as UltraGrid;
            if (grid != null) { grid.Selected.Rows.RemoveWhere(r => !present.Contains(r)); grid.Selected.Cells.RemoveWhere(c => !present.Contains(c.Row)); }
            LayoutChanged();
        }

        internal void FillRows(RowsCollection rows, IEnumerable items, UltraGridBand band, Dictionary<object, UltraGridRow> old = null)
        {
            var created = new List<UltraGridRow>();
            var dataRows = new List<UltraGridRow>();
            if (items != null)
                foreach (var item in items)
                {
                    UltraGridRow row;
                    if (old == null || !old.TryGetValue(ItemKey(item), out row)) { row = new UltraGridRow(band, item, rows); created.Add(row); }
                    row.ListObject = item;
                    row.ResetChildBands();
                    dataRows.Add(row);
                }
            foreach (var r in dataRows) r.FilteredOut = !band.ColumnFilters.Passes(r);
            var entries = band.SortedColumns.Entries;
            IEnumerable<UltraGridRow> sorted = dataRows;
            if (entries.Count > 0)
            {
                IOrderedEnumerable<UltraGridRow> o = null;
                foreach (var en in entries)
                {
                    var e = en;
                    Func<UltraGridRow, object> k = r => r.GetCellValue(e.Column);
                    var cmp = Comparer<object>.Create(CompareValues);
                    o = o == null ? (e.Descending ? dataRows.OrderByDescending(k, cmp) : dataRows.OrderBy(k, cmp))
                                  : (e.Descending ? o.ThenByDescending(k, cmp) : o.ThenBy(k, cmp));
                }
                sorted = o.ToList();
            }
            var groups = entries.Where(e => e.GroupBy).ToList();
            rows.List.Clear();
            rows.List.AddRange(groups.Count > 0 ? Group(sorted.ToList(), groups, 0, band, rows, "") : sorted);
            foreach (var r in dataRows) r.ParentCollection = r.ParentCollection is RowsCollection && r.ParentCollection != rows && r.ParentCollection.List.Contains(r) ? r.ParentCollection : (rows.List.Contains(r) ? rows : r.ParentCollection);
            foreach (var r in created) FireInitializeRow(r, false);
        }

        static int CompareValues(object a, object b)
        {
            if (a is DBNull) a = null; if (b is DBNull) b = null;
            if (a == null || b == null) return a == null ? (b == null ? 0 : -1) : 1;
            if (a.GetType() == b.GetType() && a is IComparable) return ((IComparable)a).CompareTo(b);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase);
        }

        List<UltraGridRow> Group(List<UltraGridRow> rows, List<SortedColumnsCollection.Entry> groups, int level, UltraGridBand band, RowsCollection parent, string path)
        {
            var result = new List<UltraGridRow>();
            var col = groups[level].Column;
            foreach (var g in rows.GroupBy(r => Convert.ToString(r.GetCellValue(col))))
            {
                var gr = new UltraGridGroupByRow(band, col, g.First().GetCellValue(col), parent);
                string key = path + "/" + col.Key + "=" + g.Key;
                bool exp; gr.Expanded = GroupExpanded.TryGetValue(key, out exp) && exp;
                var children = g.ToList();
                if (level + 1 < groups.Count) gr.Rows.List.AddRange(Group(children, groups, level + 1, band, gr.Rows, key));
                else { gr.Rows.List.AddRange(children); foreach (var c in children) c.ParentCollection = gr.Rows; }
                gr.Description = col.Header.Caption + ": " + g.Key + " (" + children.Count + " items)";
                InitializeGroupByRow?.Invoke(this, new InitializeGroupByRowEventArgs(gr));
                result.Add(gr);
            }
            return result;
        }

        internal void FireInitializeRow(UltraGridRow row, bool reInitialize) { InitializeRow?.Invoke(this, new InitializeRowEventArgs(row, reInitialize)); }

        /// <summary>The rows shown, top to bottom: shown rows, with the rows of expanded group-by rows under them.</summary>
        internal List<UltraGridRow> VisibleRows()
        {
            var list = new List<UltraGridRow>();
            AddVisible(Rows, list);
            return list;
        }
        void AddVisible(RowsCollection rows, List<UltraGridRow> list)
        {
            foreach (var r in rows.List)
            {
                if (!r.IsShown) continue;
                var g = r as UltraGridGroupByRow;
                if (g != null && !g.Rows.List.Any(c => c.IsShown || c.IsGroupByRow)) continue;
                list.Add(r);
                if (g != null && g.Expanded) AddVisible(g.Rows, list);
            }
        }
        internal int VisibleIndexOf(UltraGridRow row) { return VisibleRows().IndexOf(row); }
        internal UltraGridRow RowAtVisibleIndex(int index) { var v = VisibleRows(); return index >= 0 && index < v.Count ? v[index] : null; }
        internal void RememberExpanded(UltraGridGroupByRow g)
        {
            string key = "";
            var chain = new List<UltraGridGroupByRow>();
            for (UltraGridRow r = g; r is UltraGridGroupByRow; r = r.ParentRow) chain.Insert(0, (UltraGridGroupByRow)r);
            foreach (var c in chain) key += "/" + c.Column.Key + "=" + Convert.ToString(c.Value);
            GroupExpanded[key] = g.Expanded;
        }
    }

    /// <summary>Mono's DataGridView takes Enter in a cell's edit as a dialog key and raises no KeyDown; Infragistics ends the
    /// edit (a filter cell's value becomes its filter) and raises the grid's KeyDown, without moving to another row.</summary>
    class EditKeysView : DataGridView
    {
        internal Action<KeyEventArgs> EditKeyDown;
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if ((keyData & Keys.KeyCode) != Keys.Enter || !IsCurrentCellInEditMode) return base.ProcessDialogKey(keyData);
            Focus(); // while the edit control is still attached: Mono raises Enter up from the form for focus leaving a detached one
            EndEdit();
            EditKeyDown(new KeyEventArgs(keyData));
            return true;
        }
        // Mono's view selects just the row under the right button's press; Infragistics keeps the selection a right-click falls in.
        protected override void OnMouseDown(MouseEventArgs e)
        {
            var h = HitTest(e.X, e.Y);
            if (e.Button != MouseButtons.Right || h.RowIndex < 0 || !Rows[h.RowIndex].Selected) base.OnMouseDown(e);
        }
    }

    /// <summary>The grid: shows the bound rows in a DataGridView and keeps the active and selected rows in step with the user.</summary>
    public class UltraGrid : UltraGridBase
    {
        readonly DataGridView view;
        bool syncing;
        UltraGridCell activeCell;
        UltraGridRow active;
        bool shown, activatePending; // a row activated on a form not yet shown is announced once the grid is up, after the Load of its form and user controls

        public UltraGrid()
        {
            Selected = new Selected(this);
            view = new EditKeysView
            {
                EditKeyDown = OnKeyDown, Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
                SelectionMode = DataGridViewSelectionMode.RowHeaderSelect, BackgroundColor = SystemColors.Window,
                RowHeadersWidth = 24, EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            };
            Controls.Add(view);
            view.CurrentCellChanged += (s, e) => FromViewCurrent();
            view.SelectionChanged += (s, e) => FromViewSelection();
            view.CellClick += View_CellClick;
            view.CellDoubleClick += View_CellDoubleClick;
            view.CellBeginEdit += View_CellBeginEdit;
            view.CellEndEdit += (s, e) => AfterExitEditMode?.Invoke(this, EventArgs.Empty);
            view.CellValueChanged += View_CellValueChanged;
            view.CurrentCellDirtyStateChanged += (s, e) => { var c = CellAt(view.CurrentCell?.RowIndex ?? -1, view.CurrentCell?.ColumnIndex ?? -1); if (!syncing && c != null && view.IsCurrentCellDirty) CellChange?.Invoke(this, new CellEventArgs(c)); };
            view.CellMouseEnter += View_CellMouseEnter;
            view.CellPainting += View_CellPainting;
            view.DataError += (s, e) => { e.ThrowException = false; };
            view.RowHeaderMouseDoubleClick += (s, e) => { var r = RowAt(e.RowIndex); if (r != null) DoubleClickRow?.Invoke(this, new DoubleClickRowEventArgs(r)); };
            view.MouseDown += (s, e) => OnMouseDown(e);
            // Mono's view selects the row of a clicked row selector but leaves its current cell: the grid activates the row too.
            view.MouseDown += (s, e) => { var h = view.HitTest(e.X, e.Y); var r = e.Button == MouseButtons.Left && h.Type == DataGridViewHitTestType.RowHeader ? RowAt(h.RowIndex) : null; if (r != null && !r.IsFilterRow) ActiveRow = r; };
            view.MouseUp += (s, e) => OnMouseUp(e);
            view.MouseClick += (s, e) => OnMouseClick(e);
            view.MouseMove += (s, e) => OnMouseMove(e);
            view.MouseLeave += (s, e) => OnMouseLeave(e);
            view.DoubleClick += (s, e) => OnDoubleClick(e);
            view.Click += (s, e) => OnClick(e);
            view.KeyDown += (s, e) => OnKeyDown(e);
            view.KeyUp += (s, e) => OnKeyUp(e);
            view.KeyPress += (s, e) => OnKeyPress(e);
            view.DragDrop += (s, e) => OnDragDrop(e);
            view.DragEnter += (s, e) => OnDragEnter(e);
            view.DragOver += (s, e) => OnDragOver(e);
            // Columns the user drags or sizes keep their new place and width in the model.
            view.MouseDown += (s, e) => dragColumn = HeaderToMove(e.Location, 4);
            view.MouseUp += (s, e) => { var target = dragColumn == null ? null : HeaderToMove(e.Location, 0); if (target != null && target != dragColumn) MoveColumn(dragColumn, target); dragColumn = null; };
            view.ColumnWidthChanged += (s, e) => { if (!syncing && e.Column.Tag is UltraGridColumn c && e.Column.InheritedAutoSizeMode != DataGridViewAutoSizeColumnMode.Fill && c.Width != e.Column.Width) c.Width = e.Column.Width; };
        }

        DataGridViewColumn dragColumn;
        /// <summary>The column whose header is at the point (away from its edges by margin), when columns may be moved.</summary>
        DataGridViewColumn HeaderToMove(Point p, int margin)
        {
            var hit = view.HitTest(p.X, p.Y);
            if (hit.Type != DataGridViewHitTestType.ColumnHeader || hit.ColumnIndex < 0 || DisplayLayout.Override.AllowColMoving == AllowColMoving.NotAllowed) return null;
            var r = view.GetColumnDisplayRectangle(hit.ColumnIndex, false);
            return p.X > r.Left + margin && p.X < r.Right - margin ? view.Columns[hit.ColumnIndex] : null;
        }
        /// <summary>A header dropped on another one takes that one's place; the others keep their order.</summary>
        void MoveColumn(DataGridViewColumn moved, DataGridViewColumn target)
        {
            var order = view.Columns.Cast<DataGridViewColumn>().OrderBy(c => c.DisplayIndex).Select(c => c.Tag as UltraGridColumn).ToList();
            var column = (UltraGridColumn)moved.Tag;
            int to = order.IndexOf((UltraGridColumn)target.Tag);
            order.Remove(column);
            order.Insert(to, column);
            for (int i = 0; i < order.Count; i++) order[i].Header.VisiblePosition = i;
        }

        public Selected Selected { get; }
        public RowScrollRegion ActiveRowScrollRegion => new RowScrollRegion(this);
        public ColScrollRegion ActiveColScrollRegion => new ColScrollRegion();

        public event EventHandler AfterRowActivate;
        public event ClickCellEventHandler ClickCell;
        public event DoubleClickCellEventHandler DoubleClickCell;
        public event DoubleClickRowEventHandler DoubleClickRow;
        public event CellEventHandler ClickCellButton;
        public event CellEventHandler CellChange;
        public event CellEventHandler AfterCellUpdate;
        public event CellEventHandler AfterCellListCloseUp;
        public event AfterSelectChangeEventHandler AfterSelectChange;
        public event BeforeRowsDeletedEventHandler BeforeRowsDeleted;
        public event EventHandler AfterRowsDeleted;
        public event CancelEventHandler BeforeEnterEditMode;
        public event EventHandler AfterEnterEditMode;
        public event EventHandler AfterExitEditMode;
        public event UIElementEventHandler MouseEnterElement;
        public event AfterBandHiddenChangedEventHandler AfterBandHiddenChanged;
        public event AfterRowEditTemplateDisplayedEventHandler AfterRowEditTemplateDisplayed;
        public event AfterRowFilterChangedEventHandler AfterRowFilterChanged;
        public event RowEventHandler AfterRowCancelUpdate;
        public event SelectionDragEventHandler SelectionDrag;

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            shown = true;
            if (activatePending) BeginInvoke((Action)(() => { activatePending = false; if (active != null) AfterRowActivate?.Invoke(this, EventArgs.Empty); }));
        }
        public override UltraGridRow ActiveRow
        {
            get => active;
            set
            {
                if (ReferenceEquals(active, value)) return;
                active = value;
                if (activeCell != null && activeCell.Row != value) activeCell = null;
                if (value != null) { for (var p = value.ParentRow; p != null; p = p.ParentRow) if (!p.Expanded) { p.Expanded = true; if (p is UltraGridGroupByRow) RememberExpanded((UltraGridGroupByRow)p); } }
                if (value != null) { if (shown || FindForm() == null) AfterRowActivate?.Invoke(this, EventArgs.Empty); else activatePending = true; } // only when a row becomes active
                ToViewCurrent();
            }
        }
        public override UltraGridCell ActiveCell
        {
            get => activeCell;
            set { activeCell = value; if (value != null && !value.Row.IsFilterRow) ActiveRow = value.Row; ToViewCurrent(); }
        }

        /// <summary>Does what a key or command of the grid does: moves the active row, enters or leaves edit mode, toggles a check box.</summary>
        public bool PerformAction(UltraGridAction action)
        {
            var rows = VisibleRows();
            int i = active == null ? -1 : rows.IndexOf(active);
            switch (action)
            {
                case UltraGridAction.BelowCell:
                case UltraGridAction.NextRow:
                    if (i + 1 < rows.Count) { MoveActive(rows[i + 1]); return true; }
                    return false;
                case UltraGridAction.AboveCell:
                case UltraGridAction.PrevRow:
                    if (i > 0) { MoveActive(rows[i - 1]); return true; }
                    return false;
                case UltraGridAction.FirstRowInGrid: if (rows.Count > 0) MoveActive(rows[0]); return rows.Count > 0;
                case UltraGridAction.LastRowInGrid: if (rows.Count > 0) MoveActive(rows[rows.Count - 1]); return rows.Count > 0;
                case UltraGridAction.EnterEditMode:
                case UltraGridAction.EnterEditModeAndDropdown:
                    // Not while the view is rebuilt (SyncView's EndEdit moves the focus and the program may ask from Enter):
                    // an edit begun then makes Mono's Rows.Clear fail half-way (CellLeave of a gone row, then "Invalid ColumnIndex").
                    if (activeCell == null || syncing) return false;
                    // Asked while the view detaches its editing control (EndEdit on Enter or a click moves the focus out and
                    // back, and the program's Enter asks again): begin the edit once the view is done, not inside its EndEdit.
                    if (!view.IsCurrentCellInEditMode && view.EditingControl != null) { BeginInvoke((Action)(() => PerformAction(action))); return true; }
                    ToViewCurrent();
                    if (view.CurrentCell == null || !view.BeginEdit(true)) return false;
                    // Asked while Mono's grid detaches its editing control (a focus change inside EndEdit), the edit is left
                    // without a control and every later EndEdit fails: begin it again once that is over.
                    BeginInvoke((Action)(() => { if (view.IsCurrentCellInEditMode && view.EditingControl == null) { view.CancelEdit(); view.BeginEdit(true); } }));
                    return true;
                case UltraGridAction.ExitEditMode:
                case UltraGridAction.CommitRow:
                    return view.EndEdit();
                case UltraGridAction.ToggleCheckbox:
                    if (activeCell?.Value is bool) { activeCell.Value = !(bool)activeCell.Value; return true; }
                    return false;
                case UltraGridAction.DeleteRows: DeleteSelectedRows(); return true;
                // Any other action returns false and does nothing here, whereas UltraGrid also
                // carries out actions such as moving between cells or expanding rows.
                default: return false;
            }
        }
        void MoveActive(UltraGridRow row)
        {
            var col = activeCell?.Column;
            ActiveRow = row;
            if (col != null && row.IsDataRow) ActiveCell = row.Cells[col];
        }

        public void DeleteSelectedRows() { DeleteSelectedRows(true); }
        /// <summary>Deletes the selected data rows from the bound list, after BeforeRowsDeleted and, if asked, the user's consent.</summary>
        public void DeleteSelectedRows(bool displayPrompt)
        {
            var rows = Selected.Rows.Where(r => r.IsDataRow).ToArray();
            if (rows.Length == 0) return;
            var e = new BeforeRowsDeletedEventArgs(rows, displayPrompt);
            BeforeRowsDeleted?.Invoke(this, e);
            if (e.Cancel) return;
            if (e.DisplayPromptMsg && MessageBox.Show(this, "You have selected " + rows.Length + " row(s) for deletion.\nChoose Yes to delete the row(s) or No to exit.", "Delete Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
            foreach (var r in rows)
            {
                var drv = r.ListObject as DataRowView;
                if (drv != null) drv.Delete();
                else (r.ParentCollection == Rows ? ListBindingHelper.GetList(DataSource, DataMember) as IList : null)?.Remove(r.ListObject);
            }
            Selected.Rows.Clear();
            RebuildRows(false);
            AfterRowsDeleted?.Invoke(this, EventArgs.Empty);
        }

        internal void SelectionChangedByCode() { ToViewSelection(); }
        internal void SetEditText(string text) { if (view.EditingControl != null && view.EditingControl.Text != text) view.EditingControl.Text = text; }
        internal bool IsInEditMode(UltraGridCell cell) { return view.IsCurrentCellInEditMode && ReferenceEquals(CellAt(view.CurrentCell.RowIndex, view.CurrentCell.ColumnIndex), cell); }
        internal override void OnCellValueSet(UltraGridCell cell)
        {
            AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
            base.OnCellValueSet(cell);
        }
        protected override void OnContextMenuStripChanged(EventArgs e) { base.OnContextMenuStripChanged(e); view.ContextMenuStrip = ContextMenuStrip; }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); view.Font = Font; }
        public override bool AllowDrop { get => base.AllowDrop; set { base.AllowDrop = value; view.AllowDrop = value; } }

        bool FilterRowShown => DisplayLayout.Override.FilterUIType == FilterUIType.FilterRow && DisplayLayout.Override.AllowRowFiltering != DefaultableBoolean.False && Rows.Band != null; // FilterUIType alone shows the filter row
        UltraGridRow RowAt(int index) { return index >= 0 && index < view.Rows.Count ? view.Rows[index].Tag as UltraGridRow : null; }
        UltraGridCell CellAt(int rowIndex, int colIndex)
        {
            var row = RowAt(rowIndex);
            if (row == null || colIndex < 0 || row.IsGroupByRow) return null;
            var col = view.Columns[colIndex].Tag as UltraGridColumn;
            return col == null ? null : row.Cells[col];
        }

        /// <summary>Builds the view's columns and rows from the model and restores the current and selected rows.</summary>
        protected override void SyncView()
        {
            if (syncing) return;
            syncing = true;
            try
            {
                // Only the top band is put into the view and child bands are never shown, whereas
                // UltraGrid lists child rows under expandable parent rows.
                var band = Rows.Band ?? (DisplayLayout.Bands.Count > 0 ? DisplayLayout.Bands[0] : null);
                // Leave the current cell first: Mono's DataGridView otherwise raises CellLeave for a row it has already removed.
                try { if (view.IsCurrentCellInEditMode) view.EndEdit(); view.CurrentCell = null; } catch (InvalidOperationException) { }
                view.Rows.Clear();
                view.Columns.Clear();
                if (band == null) return;
                var ov = DisplayLayout.Override;
                view.RowHeadersVisible = ov.RowSelectors != DefaultableBoolean.False;
                view.ColumnHeadersVisible = band.ColHeadersVisible;
                view.MultiSelect = ov.SelectTypeRow != SelectType.Single && ov.SelectTypeRow != SelectType.SingleAutoDrag;
                view.SelectionMode = ov.CellClickAction == CellClickAction.RowSelect || band.Columns.Any(c => !c.Hidden && c.CellClickAction == CellClickAction.RowSelect) ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.RowHeaderSelect;
                // With a filter row the filter cells stay editable: read-only data cells are marked cell by cell (AddViewRow).
                view.ReadOnly = ov.AllowUpdate == DefaultableBoolean.False && !FilterRowShown;
                view.AutoSizeColumnsMode = DisplayLayout.AutoFitStyle == AutoFitStyle.ResizeAllColumns ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
                var cols = band.Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).ToList();
                foreach (var c in cols)
                {
                    // Only the Button and CheckBox styles and bool columns get their own kind of
                    // cell, and every other style shows as a text cell, whereas UltraGrid draws
                    // drop-downs and other editors in the cell.
                    DataGridViewColumn vc = c.Style == ColumnStyle.Button ? new DataGridViewButtonColumn()
                        : c.DataType == typeof(bool) || c.Style == ColumnStyle.CheckBox ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                    vc.Name = c.Key; vc.HeaderText = c.Header.Caption; vc.Tag = c; vc.Width = Math.Max(c.Width, 5);
                    vc.ReadOnly = ReadOnlyColumn(c) && !FilterRowShown;
                    vc.SortMode = DataGridViewColumnSortMode.Programmatic;
                    view.Columns.Add(vc);
                }
                if (cols.Count > 0 && DisplayLayout.AutoFitStyle == AutoFitStyle.ExtendLastColumn) view.Columns[view.Columns.Count - 1].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
                if (cols.Count == 0) return;
                if (FilterRowShown) AddViewRow(Rows.FilterRow, cols);
                foreach (var r in VisibleRows()) AddViewRow(r, cols);
            }
            finally { syncing = false; }
            ToViewSelection();
            ToViewCurrent();
        }

        static bool ReadOnlyColumn(UltraGridColumn c) { return c.CellActivation != Activation.AllowEdit || c.CellClickAction == CellClickAction.RowSelect; }

        void AddViewRow(UltraGridRow r, List<UltraGridColumn> cols)
        {
            var vr = new DataGridViewRow { Tag = r };
            vr.CreateCells(view);
            if (r.IsGroupByRow)
            {
                var first = vr.Cells.OfType<DataGridViewTextBoxCell>().FirstOrDefault();
                if (first != null) first.Value = (r.Expanded ? "[-] " : "[+] ") + r.Description;
                vr.ReadOnly = true;
                vr.DefaultCellStyle.Font = new Font(view.Font, FontStyle.Bold);
            }
            else
            {
                for (int i = 0; i < cols.Count; i++)
                {
                    var cell = r.Cells[cols[i]];
                    var vcell = vr.Cells[i];
                    vcell.Value = vcell is DataGridViewCheckBoxCell ? (object)(cell.Value is bool && (bool)cell.Value) : cell.Text;
                    if (!cell.Appearance.BackColor.IsEmpty) vcell.Style.BackColor = cell.Appearance.BackColor;
                    if (!cell.Appearance.ForeColor.IsEmpty) vcell.Style.ForeColor = cell.Appearance.ForeColor;
                    if (!string.IsNullOrEmpty(cell.ToolTipText)) vcell.ToolTipText = cell.ToolTipText;
                    if (!r.IsFilterRow && (cell.Activation != Activation.AllowEdit || ReadOnlyColumn(cols[i]) || DisplayLayout.Override.AllowUpdate == DefaultableBoolean.False)) vcell.ReadOnly = true;
                }
                if (r.IsFilterRow) vr.DefaultCellStyle.BackColor = SystemColors.Info;
                if (!r.Appearance.BackColor.IsEmpty) vr.DefaultCellStyle.BackColor = r.Appearance.BackColor;
                if (!r.Appearance.ForeColor.IsEmpty) vr.DefaultCellStyle.ForeColor = r.Appearance.ForeColor;
            }
            view.Rows.Add(vr);
        }

        int ViewIndexOf(UltraGridRow row) { for (int i = 0; i < view.Rows.Count; i++) if (ReferenceEquals(view.Rows[i].Tag, row)) return i; return -1; }

        void ToViewCurrent()
        {
            if (syncing || view.Columns.Count == 0) return;
            var row = activeCell?.Row.IsFilterRow == true ? activeCell.Row : active;
            int ri = row == null ? -1 : ViewIndexOf(row);
            if (ri < 0) return;
            int ci = activeCell == null ? -1 : view.Columns.IndexOf(view.Columns[activeCell.Column.Key]);
            if (ci < 0) ci = view.Columns.Cast<DataGridViewColumn>().First(c => c.Visible).Index;
            syncing = true;
            try { if (view.CurrentCell == null || view.CurrentCell.RowIndex != ri || view.CurrentCell.ColumnIndex != ci) view.CurrentCell = view.Rows[ri].Cells[ci]; }
            catch (InvalidOperationException) { }
            finally { syncing = false; }
            ToViewSelection();
        }

        void ToViewSelection()
        {
            if (syncing) return;
            syncing = true;
            try
            {
                foreach (DataGridViewRow vr in view.Rows) vr.Selected = Selected.Rows.Contains(vr.Tag as UltraGridRow);
            }
            finally { syncing = false; }
        }

        void FromViewCurrent()
        {
            if (syncing || view.CurrentCell == null) return;
            var row = RowAt(view.CurrentCell.RowIndex);
            // The view still shows rows the list has dropped until the next sync: those are no row of the grid.
            if (row != null && row.IsDataRow && !Rows.Descendants().Contains(row)) return;
            var cell = CellAt(view.CurrentCell.RowIndex, view.CurrentCell.ColumnIndex);
            syncing = true;
            try { if (row != null && !row.IsFilterRow) ActiveRow = row; activeCell = cell; }
            finally { syncing = false; }
        }

        void FromViewSelection()
        {
            if (syncing) return;
            var type = DisplayLayout.Override.SelectTypeRow;
            var rows = view.SelectedRows.Cast<DataGridViewRow>().OrderBy(r => r.Index).Select(r => r.Tag as UltraGridRow).Where(r => r != null && !r.IsFilterRow).ToList();
            if (type == SelectType.None) rows.Clear();
            if (rows.SequenceEqual(Selected.Rows)) return;
            Selected.Rows.Set(rows);
            AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
        }

        void View_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            var row = RowAt(e.RowIndex);
            var g = row as UltraGridGroupByRow;
            if (g != null) { g.Expanded = !g.Expanded; RememberExpanded(g); LayoutChanged(); return; }
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            if (row != null) ActiveRow = row; // a click makes its row the active row: the filter row, and the row the view already had as current
            if (cell == null || row.IsFilterRow) return;
            ClickCell?.Invoke(this, new ClickCellEventArgs(cell));
            // A plain button of the cell's editor raises the editor's EditorButtonClick, with the cell as its context.
            var button = ButtonAt(e.RowIndex, e.ColumnIndex, view.PointToClient(MousePosition));
            button?.Owner.OnButtonClick(button, cell);
            // A cell editor with a drop-down button (e.g. a grid of a history entry's files) drops its control under the cell.
            var drop = ((cell.EditorComponent ?? cell.Column.EditorComponent) as Infragistics.Win.UltraWinEditors.EditorControlBase)?.ButtonsRight.OfType<Infragistics.Win.UltraWinEditors.DropDownEditorButton>().FirstOrDefault(b => b.Control != null);
            if (drop != null && cell.Activation == Activation.AllowEdit)
            {
                var r = view.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
                var dd = new ToolStripDropDown { Padding = Padding.Empty };
                dd.Items.Add(new ToolStripControlHost(drop.Control) { AutoSize = false, Size = drop.Control.Size, Padding = Padding.Empty });
                dd.Show(view, new Point(r.Left, r.Bottom));
            }
            // A Button cell is all button; an EditButton cell has its button at its right edge, beside its text.
            if (cell.Column.Style == ColumnStyle.Button || cell.Style == ColumnStyle.Button || EditButtonRect(cell, view.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false)).Contains(view.PointToClient(MousePosition))) ClickCellButton?.Invoke(this, new CellEventArgs(cell));
            if (cell.Column.DataType == typeof(bool) && cell.Activation == Activation.AllowEdit && DisplayLayout.Override.AllowUpdate != DefaultableBoolean.False)
            { cell.Value = !(cell.Value is bool && (bool)cell.Value); CellChange?.Invoke(this, new CellEventArgs(cell)); }
        }

        void View_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            var row = RowAt(e.RowIndex);
            if (cell != null && !row.IsFilterRow) DoubleClickCell?.Invoke(this, new DoubleClickCellEventArgs(cell));
            if (row != null && !row.IsFilterRow) DoubleClickRow?.Invoke(this, new DoubleClickRowEventArgs(row));
        }

        void View_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            if (cell == null || view.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) { e.Cancel = cell == null; return; }
            var ce = new CancelEventArgs();
            BeforeEnterEditMode?.Invoke(this, ce);
            e.Cancel = ce.Cancel;
            if (!e.Cancel) AfterEnterEditMode?.Invoke(this, EventArgs.Empty);
            var combo = (cell.EditorComponent ?? cell.Column.EditorComponent) as Infragistics.Win.UltraWinEditors.UltraComboEditor;
            if (!e.Cancel && combo != null && combo.CheckedListSettings.EditorValueSource == EditorWithComboValueSource.CheckedItems)
            {
                e.Cancel = true;
                DropDownCheckedList(cell, combo, view.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false));
            }
        }

        /// <summary>A checked combo editor's list under the cell; on close the cell holds the checked items' values.</summary>
        void DropDownCheckedList(UltraGridCell cell, Infragistics.Win.UltraWinEditors.UltraComboEditor combo, Rectangle rect)
        {
            var current = (cell.Value as IEnumerable<object>)?.ToList() ?? new List<object>();
            var list = new CheckedListBox { CheckOnClick = true, BorderStyle = BorderStyle.None, DisplayMember = "DisplayText", Width = Math.Max(rect.Width, 120) };
            foreach (var item in combo.Items.All) list.Items.Add(item, current.Contains(item.DataValue));
            list.Height = Math.Min(200, Math.Max(1, list.Items.Count) * list.ItemHeight + 4);
            var dd = new ToolStripDropDown { Padding = Padding.Empty };
            dd.Items.Add(new ToolStripControlHost(list) { AutoSize = false, Size = list.Size, Padding = Padding.Empty });
            EventHandler moved = (s, e) => { if (ActiveCell != cell) dd.Close(); }; // the list closes when the active cell changes
            view.CurrentCellChanged += moved;
            dd.Closed += (s, e) =>
            {
                view.CurrentCellChanged -= moved;
                cell.Value = list.CheckedItems.Cast<ValueListItem>().Select(i => i.DataValue).ToArray();
                CellChange?.Invoke(this, new CellEventArgs(cell));
            };
            dd.Show(view, new Point(rect.Left, rect.Bottom));
        }

        void View_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (syncing) return;
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            if (cell == null || view.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) return;
            object v = view.Rows[e.RowIndex].Cells[e.ColumnIndex].Value;
            var vl = cell.ValueList ?? cell.Column.ValueList;
            if (vl != null) { int i = -1; var dv = vl.GetValue(Convert.ToString(v), ref i); if (i >= 0) v = dv; }
            try
            {
                if (cell is UltraGridFilterCell)
                {
                    cell.Value = v;
                    ((UltraGridFilterCell)cell).ApplyFilters();
                    AfterRowFilterChanged?.Invoke(this, new AfterRowFilterChangedEventArgs { Column = cell.Column });
                }
                else cell.Value = v;
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is ArgumentException || ex is OverflowException) { LayoutChanged(); }
        }

        internal UIElement CellElement(UltraGridCell cell)
        {
            int ri = ViewIndexOf(cell.Row);
            int ci = view.Columns.Contains(cell.Column.Key) ? view.Columns[cell.Column.Key].Index : -1;
            return new UIElement(MainElement, cell, cell.Row, cell.Column) { Rect = ri < 0 || ci < 0 ? Rectangle.Empty : view.GetCellDisplayRectangle(ci, ri, false) };
        }

        UIElement ElementAt(int rowIndex, int colIndex)
        {
            if (rowIndex == -1 && colIndex >= 0)
            {
                var col = view.Columns[colIndex].Tag as UltraGridColumn;
                return col == null ? null : new UIElement(MainElement, col.Header, col) { Rect = view.GetCellDisplayRectangle(colIndex, -1, false) };
            }
            var row = RowAt(rowIndex);
            if (row == null) return null;
            var cell = CellAt(rowIndex, colIndex);
            if (cell == null) return new UIElement(MainElement, row) { Rect = view.GetRowDisplayRectangle(rowIndex, false) };
            var ce = CellElement(cell);
            if (cell.Column.Style == ColumnStyle.URL || cell.Style == ColumnStyle.URL) return new FormattedLinkLabel.TextSectionUIElement(ce) { Rect = ce.Rect };
            return ce;
        }

        protected override UIElement HitTest(Point p)
        {
            var h = view.HitTest(p.X, p.Y);
            var button = ButtonAt(h.RowIndex, h.ColumnIndex, p);
            return button == null ? ElementAt(h.RowIndex, h.ColumnIndex) : new EditorButtonUIElement(ElementAt(h.RowIndex, h.ColumnIndex), button);
        }

        /// <summary>The plain buttons of a cell's editor, side by side at the cell's right edge, with their rectangles.</summary>
        List<KeyValuePair<Infragistics.Win.UltraWinEditors.EditorButton, Rectangle>> CellButtons(UltraGridCell cell, Rectangle r)
        {
            var result = new List<KeyValuePair<Infragistics.Win.UltraWinEditors.EditorButton, Rectangle>>();
            var buttons = ((cell?.EditorComponent ?? cell?.Column.EditorComponent) as Infragistics.Win.UltraWinEditors.EditorControlBase)?.ButtonsRight.OfType<Infragistics.Win.UltraWinEditors.EditorButton>().Where(b => b.Visible).ToList();
            if (buttons == null) return result;
            int x = r.Right - buttons.Sum(b => b.Width) - 1;
            foreach (var b in buttons) { result.Add(new KeyValuePair<Infragistics.Win.UltraWinEditors.EditorButton, Rectangle>(b, new Rectangle(x, r.Top + 1, b.Width, r.Height - 3))); x += b.Width; }
            return result;
        }
        Infragistics.Win.UltraWinEditors.EditorButton ButtonAt(int rowIndex, int colIndex, Point p)
        {
            var cell = CellAt(rowIndex, colIndex);
            return cell == null ? null : CellButtons(cell, view.GetCellDisplayRectangle(colIndex, rowIndex, false)).FirstOrDefault(b => b.Value.Contains(p)).Key;
        }

        /// <summary>The button of a cell whose style is EditButton (its own, else its column's): a square at the cell's right edge.</summary>
        static Rectangle EditButtonRect(UltraGridCell cell, Rectangle r)
        {
            var style = cell == null ? ColumnStyle.Default : cell.Style == ColumnStyle.Default ? cell.Column.Style : cell.Style;
            return style == ColumnStyle.EditButton ? new Rectangle(r.Right - r.Height, r.Top + 1, r.Height - 1, r.Height - 3) : Rectangle.Empty;
        }

        /// <summary>Draws the cell, then its editor's plain buttons (or its edit button) over its right edge, as the editor control shows them.</summary>
        void View_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            var buttons = CellButtons(cell, e.CellBounds);
            var edit = EditButtonRect(cell, e.CellBounds);
            if (buttons.Count == 0 && edit.IsEmpty) return;
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All);
            foreach (var b in buttons)
            {
                ControlPaint.DrawButton(e.Graphics, b.Value, ButtonState.Normal);
                TextRenderer.DrawText(e.Graphics, b.Key.ButtonText, view.Font, b.Value, SystemColors.ControlText);
            }
            if (!edit.IsEmpty) ControlPaint.DrawButton(e.Graphics, edit, ButtonState.Normal);
            if (!edit.IsEmpty && cell.ButtonAppearance.Image is Image image) e.Graphics.DrawImage(image, Rectangle.Inflate(edit, -2, -2));
            e.Handled = true;
        }

        void View_CellMouseEnter(object sender, DataGridViewCellEventArgs e)
        {
            var el = ElementAt(e.RowIndex, e.ColumnIndex);
            MainElement.LastElementEntered = el;
            if (el != null) MouseEnterElement?.Invoke(this, new UIElementEventArgs(el));
        }

        internal void ScrollIntoView(UltraGridRow row) { int i = ViewIndexOf(row); if (i >= 0) view.FirstDisplayedScrollingRowIndex = i; }
        internal void ScrollBy(RowScrollAction action)
        {
            if (view.RowCount == 0) return;
            int i = view.FirstDisplayedScrollingRowIndex, page = Math.Max(1, view.DisplayedRowCount(false));
            switch (action)
            {
                case RowScrollAction.LineUp: i--; break;
                case RowScrollAction.LineDown: i++; break;
                case RowScrollAction.PageUp: i -= page; break;
                case RowScrollAction.PageDown: i += page; break;
                case RowScrollAction.Top: i = 0; break;
                case RowScrollAction.Bottom: i = view.RowCount - 1; break;
            }
            view.FirstDisplayedScrollingRowIndex = Math.Max(0, Math.Min(view.RowCount - 1, i));
        }
    }

    public class UltraComboCheckedListSettings
    {
        public string CheckStateMember { get; set; }
        public EditorWithComboValueSource EditorValueSource { get; set; }
        public string ListSeparator { get; set; } = ", ";
        public ItemCheckArea ItemCheckArea { get; set; }
    }

    /// <summary>A combo box whose list is the rows of a bound data source; in checked-list mode picking an item checks or unchecks it.</summary>
    public class UltraCombo : UltraGridBase, ICheckedItemList
    {
        readonly ComboBox combo = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDown };
        object value;
        bool syncing;

        public UltraCombo()
        {
            Controls.Add(combo);
            Height = combo.Height;
            combo.SelectedIndexChanged += Combo_SelectedIndexChanged;
            combo.TextChanged += (s, e) => { if (!syncing) OnTextChanged(e); };
            // BeforeDropDown gets a CancelEventArgs whose Cancel is never read, so the list drops
            // even when a handler cancels; in UltraCombo, cancelling keeps it closed.
            combo.DropDown += (s, e) => { BeforeDropDown?.Invoke(this, new CancelEventArgs()); AfterDropDown?.Invoke(this, EventArgs.Empty); };
            combo.KeyDown += (s, e) => OnKeyDown(e);
            combo.Leave += (s, e) => OnLeave(e);
            combo.Click += (s, e) => OnClick(e);
        }
        public UltraComboCheckedListSettings CheckedListSettings { get; } = new UltraComboCheckedListSettings();
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public UltraComboStyle DropDownStyle { get => combo.DropDownStyle == ComboBoxStyle.DropDownList ? UltraComboStyle.DropDownList : UltraComboStyle.DropDown; set => combo.DropDownStyle = value == UltraComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        public int MaxDropDownItems { get => combo.MaxDropDownItems; set => combo.MaxDropDownItems = Math.Max(1, Math.Min(100, value)); }
        /// <summary>
        /// Stored only: the list's height here follows MaxDropDownItems alone.
        /// </summary>
        public int MinDropDownItems { get; set; }
        public int DropDownWidth { get => combo.DropDownWidth; set { if (value > 0) combo.DropDownWidth = value; } }
        /// <summary>
        /// ReadOnly disables the combo box, so it also greys out and takes no focus, whereas
        /// UltraCombo's ReadOnly keeps the control enabled and only blocks changes.
        /// </summary>
        public bool ReadOnly { get => !combo.Enabled; set => combo.Enabled = !value; }
        public bool AllowNull { get; set; } = true;
        public string NullText { get; set; }
        public int MaxLength { get => combo.MaxLength; set => combo.MaxLength = value; }
        public ComboBox Textbox => combo;
        public event EventHandler ValueChanged;
        public event CancelEventHandler BeforeDropDown;
        public event EventHandler AfterDropDown;
        public event EditorCheckedListSettings.CheckStateChangedHandler CheckStateChanged;

        bool CheckedMode => CheckedListSettings.EditorValueSource == EditorWithComboValueSource.CheckedItems && !string.IsNullOrEmpty(CheckedListSettings.CheckStateMember);
        IEnumerable<UltraGridRow> DataRows => Rows.Descendants().Where(r => r.IsDataRow);
        string DisplayOf(UltraGridRow r) { return !string.IsNullOrEmpty(DisplayMember) && r.Cells.Exists(DisplayMember) ? r.Cells[DisplayMember].Text : Convert.ToString(r.ListObject); }
        object ValueOf(UltraGridRow r) { return !string.IsNullOrEmpty(ValueMember) && r.Cells.Exists(ValueMember) ? r.Cells[ValueMember].Value : r.ListObject; }

        public IEnumerable<UltraGridRow> CheckedRows => DataRows.Where(r => r.Cells.Exists(CheckedListSettings.CheckStateMember) && r.Cells[CheckedListSettings.CheckStateMember].Value is bool && (bool)r.Cells[CheckedListSettings.CheckStateMember].Value).ToList();

        /// <summary>The value member of the chosen row (in checked-list mode, the list of the checked rows' values).</summary>
        public object Value
        {
            get => CheckedMode ? CheckedRows.Select(ValueOf).ToList() : value;
            set { if (Equals(this.value, value)) return; this.value = value; ActiveRow = DataRows.FirstOrDefault(r => Equals(ValueOf(r), value)); SyncView(); ValueChanged?.Invoke(this, EventArgs.Empty); }
        }
        public override string Text { get => combo.Text; set => combo.Text = value; }
        /// <summary>A text set before the combo shows stays while no value is chosen (the first SyncView cleared it).</summary>
        protected override void OnHandleCreated(EventArgs e) { var text = combo.Text; base.OnHandleCreated(e); if (value == null && !CheckedMode && combo.SelectedIndex < 0 && combo.DropDownStyle != ComboBoxStyle.DropDownList) combo.Text = text; }
        public bool IsDroppedDown => combo.DroppedDown;
        public void PerformAction(UltraComboAction action) { combo.DroppedDown = action == UltraComboAction.Dropdown || action == UltraComboAction.ToggleDropdown && !combo.DroppedDown; }

        protected override void SyncView()
        {
            if (syncing) return;
            syncing = true;
            try
            {
                combo.Items.Clear();
                // The list is one column of display texts, whereas UltraCombo drops down a grid
                // with a column per field.
                foreach (var r in DataRows) combo.Items.Add(new Item(r, DisplayOf(r)));
                if (CheckedMode) combo.Text = string.Join(CheckedListSettings.ListSeparator, CheckedRows.Select(DisplayOf));
                else
                {
                    var sel = DataRows.FirstOrDefault(r => Equals(ValueOf(r), value));
                    combo.SelectedIndex = sel == null ? -1 : DataRows.ToList().IndexOf(sel);
                    if (sel == null && combo.DropDownStyle != ComboBoxStyle.DropDownList) combo.Text = value == null ? "" : Convert.ToString(value);
                }
            }
            finally { syncing = false; }
        }

        void Combo_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (syncing) return;
            var item = combo.SelectedItem as Item;
            if (item == null) return;
            if (CheckedMode)
            {
                var cell = item.Row.Cells[CheckedListSettings.CheckStateMember];
                cell.Value = !(cell.Value is bool && (bool)cell.Value);
                BeginInvoke((Action)SyncView);
                return;
            }
            ActiveRow = item.Row;
            Value = ValueOf(item.Row);
        }

        internal override void OnCellValueSet(UltraGridCell cell)
        {
            if (CheckedMode && string.Equals(cell.Column.Key, CheckedListSettings.CheckStateMember, StringComparison.OrdinalIgnoreCase))
            {
                CheckStateChanged?.Invoke(this, new EditorCheckedListSettings.CheckStateChangedEventArgs(cell.Row));
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
            base.OnCellValueSet(cell);
        }

        class Item
        {
            public Item(UltraGridRow row, string text) { Row = row; Text = text; }
            public UltraGridRow Row; public string Text;
            public override string ToString() { return Text; }
        }
    }

    public class PrintHeader { public string TextLeft { get; set; } public string TextCenter { get; set; } public string TextRight { get; set; } }

    /// <summary>Prints the grid's shown rows and columns as a table, with the header text on top.</summary>
    public class UltraGridPrintDocument : PrintDocument
    {
        int nextRow;
        public UltraGridPrintDocument() { }
        public UltraGridPrintDocument(IContainer container) { container?.Add(this); }
        public UltraGrid Grid { get; set; }
        public PrintHeader Header { get; } = new PrintHeader();
        public ColorRenderMode PrintColorStyle { get; set; }
        public int FitWidthToPages { get; set; }

        protected override void OnBeginPrint(PrintEventArgs e) { nextRow = 0; base.OnBeginPrint(e); }
        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            if (Grid == null || Grid.DisplayLayout.Bands.Count == 0) return;
            var font = Grid.Font;
            var b = e.MarginBounds;
            float y = b.Top, lh = font.GetHeight(e.Graphics) + 2;
            var cols = Grid.DisplayLayout.Bands[0].Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).ToList();
            // FitWidthToPages and PrintColorStyle are ignored: columns are always scaled down to
            // fit one page width, text prints in black, and only the header's TextLeft is printed,
            // whereas Infragistics honours the page count and also prints TextCenter and
            // TextRight.
            float total = Math.Max(1, cols.Sum(c => c.Width)), scale = Math.Min(1f, b.Width / total);
            if (!string.IsNullOrEmpty(Header.TextLeft)) { e.Graphics.DrawString(Header.TextLeft, font, Brushes.Black, b.Left, y); y += lh * 2; }
            float x = b.Left;
            foreach (var c in cols) { e.Graphics.DrawString(c.Header.Caption, new Font(font, FontStyle.Bold), Brushes.Black, new RectangleF(x, y, c.Width * scale, lh)); x += c.Width * scale; }
            y += lh;
            var rows = Grid.VisibleRows();
            for (; nextRow < rows.Count && y + lh < b.Bottom; nextRow++, y += lh)
            {
                x = b.Left;
                var r = rows[nextRow];
                if (r.IsGroupByRow) { e.Graphics.DrawString(r.Description, font, Brushes.Black, x, y); continue; }
                foreach (var c in cols) { e.Graphics.DrawString(r.Cells[c].Text, font, Brushes.Black, new RectangleF(x, y, c.Width * scale, lh)); x += c.Width * scale; }
            }
            e.HasMorePages = nextRow < rows.Count;
        }
    }
}
