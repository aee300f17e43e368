// Stand-in for Infragistics UltraWinGrid (rows, cells, selection): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>A row of a band: wraps one object of the bound list (ListObject).</summary>
    public class UltraGridRow : SubObjectBase
    {
        internal readonly Dictionary<UltraGridColumn, object> UnboundValues = new Dictionary<UltraGridColumn, object>();
        CellsCollection cells;
        ChildBandsCollection childBands;
        bool hidden;
        internal bool FilteredOut;

        internal UltraGridRow(UltraGridBand band, object listObject, RowsCollection parent)
        {
            Band = band; ListObject = listObject; ParentCollection = parent;
        }
        internal UltraGridBase Grid => Band?.Layout?.Grid;
        public UltraGridBand Band { get; }
        public object ListObject { get; internal set; }
        public RowsCollection ParentCollection { get; internal set; }
        public UltraGridRow ParentRow => ParentCollection?.ParentRow;
        public CellsCollection Cells => cells ?? (cells = new CellsCollection(this));
        public virtual bool IsDataRow => true;
        public virtual bool IsGroupByRow => false;
        public virtual bool IsFilterRow => false;
        /// <summary>
        /// Always false in this stub, unlike UltraWinGrid, where the row being added through the
        /// grid's add row reports true.
        /// </summary>
        public bool IsAddRow => false;
        public bool Selected
        {
            get => (Grid as UltraGrid)?.Selected.Rows.Contains(this) ?? false;
            set { var g = Grid as UltraGrid; if (g == null) return; if (value) g.Selected.Rows.Add(this); else g.Selected.Rows.Remove(this); }
        }
        public bool IsActiveRow => Grid != null && ReferenceEquals(Grid.ActiveRow, this);
        public Activation Activation { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance CellAppearance { get; set; } = new Appearance();
        public bool Hidden { get => hidden; set { hidden = value; Grid?.LayoutChanged(); } }
        public int Index => ParentCollection?.IndexOf(this) ?? -1;
        public int VisibleIndex => Grid?.VisibleIndexOf(this) ?? -1;
        public int Height { get; set; } = 20;
        public string Description { get; set; }
        public string CardCaption { get; set; }
        public string ToolTipText { get; set; }
        public virtual object Value => null;
        public virtual UltraGridColumn Column => null;
        bool expanded;
        public bool Expanded { get => expanded; set { expanded = value; if (this is UltraGridGroupByRow) Grid?.RememberExpanded((UltraGridGroupByRow)this); } }
        public bool IsExpanded => Expanded;
        internal bool IsShown => !hidden && !FilteredOut;

        /// <summary>The child rows of the bands related to this row's band (null where the band has none).</summary>
        public virtual ChildBandsCollection ChildBands
        {
            get
            {
                if (childBands != null) return childBands;
                var grid = Grid;
                if (grid == null || !grid.DisplayLayout.Bands.Any(b => b.ParentBand == Band)) return null;
                childBands = new ChildBandsCollection();
                foreach (var b in grid.DisplayLayout.Bands.Where(b => b.ParentBand == Band).ToList())
                {
                    var cb = new UltraGridChildBand(b, this);
                    childBands.Add(cb);
                    grid.FillRows(cb.Rows, b.ChildProperty?.GetValue(ListObject) as IEnumerable, b);
                }
                return childBands;
            }
        }
        internal void ResetChildBands() { childBands = null; }

        public object GetCellValue(UltraGridColumn column)
        {
            if (column.Property != null && ListObject != null && column.Band == Band) return column.Property.GetValue(ListObject);
            object v; return UnboundValues.TryGetValue(column, out v) ? v : null;
        }
        public object GetCellValue(string key) { return GetCellValue(Band.Columns[key]); }
        internal void SetCellValue(UltraGridColumn column, object value)
        {
            if (column.Property != null && ListObject != null && !column.Property.IsReadOnly)
            {
                var t = System.Nullable.GetUnderlyingType(column.Property.PropertyType) ?? column.Property.PropertyType;
                if (value == null || value is string && (string)value == "" && t != typeof(string))
                    value = ListObject is DataRowView ? (object)DBNull.Value : null;
                else if (!(value is DBNull) && !t.IsInstanceOfType(value) && value is IConvertible && typeof(IConvertible).IsAssignableFrom(t))
                    value = Convert.ChangeType(value, t);
                column.Property.SetValue(ListObject, value);
                var drv = ListObject as DataRowView;
                if (drv != null && drv.IsEdit) drv.EndEdit();
            }
            else UnboundValues[column] = value;
        }

        public void Activate() { if (Grid != null) Grid.ActiveRow = this; }
        public bool HasNextSibling() { return ParentCollection != null && Index < ParentCollection.Count - 1; }
        public void Refresh() { Refresh(RefreshRow.RefreshDisplay); }
        public void Refresh(RefreshRow action)
        {
            if (action == RefreshRow.FireInitializeRow) Grid?.FireInitializeRow(this, true);
            Grid?.LayoutChanged();
        }
        public void ExpandAll() { Expanded = true; if (childBands != null) foreach (var cb in childBands) cb.Rows.ExpandAll(true); Grid?.LayoutChanged(); }
        /// <summary>
        /// Collapses only this row in this stub, unlike UltraWinGrid, where CollapseAll also
        /// collapses the row's descendants.
        /// </summary>
        public void CollapseAll() { Expanded = false; Grid?.LayoutChanged(); }
    }

    /// <summary>A row that stands for the rows sharing one value of a group-by column.</summary>
    public class UltraGridGroupByRow : UltraGridRow
    {
        readonly ChildBandsCollection children = new ChildBandsCollection();
        readonly object value;
        internal UltraGridGroupByRow(UltraGridBand band, UltraGridColumn column, object value, RowsCollection parent) : base(band, null, parent)
        {
            groupColumn = column; this.value = value;
            children.Add(new UltraGridChildBand(band, this));
            // The count in the description starts at 0 here, since the group's rows are not yet
            // known, unlike UltraWinGrid, whose group-by row description counts the rows in the
            // group.
            Description = Convert.ToString(value) + " (" + 0 + ")";
        }
        readonly UltraGridColumn groupColumn;
        public override UltraGridColumn Column => groupColumn;
        public override object Value => value;
        public override bool IsDataRow => false;
        public override bool IsGroupByRow => true;
        public override ChildBandsCollection ChildBands => children;
        internal RowsCollection Rows => children[0].Rows;
    }

    /// <summary>The row under the headers where the user types filter values.</summary>
    public class UltraGridFilterRow : UltraGridRow
    {
        internal UltraGridFilterRow(UltraGridBand band, RowsCollection parent) : base(band, null, parent) { }
        public override bool IsDataRow => false;
        public override bool IsFilterRow => true;
        public override ChildBandsCollection ChildBands => null;
    }

    public class UltraGridChildBand
    {
        internal UltraGridChildBand(UltraGridBand band, UltraGridRow parentRow) { Band = band; Rows = new RowsCollection(band, parentRow); }
        public UltraGridBand Band { get; }
        public RowsCollection Rows { get; }
        public string Key => Band.Key;
    }

    public class ChildBandsCollection : KeyedSubObjectsCollectionBase<UltraGridChildBand>
    {
        protected override string KeyOf(UltraGridChildBand item) { return item.Band.Key; }
        public bool HasChildRows => List.Any(c => c.Rows.Count > 0);
        public UltraGridChildBand this[UltraGridBand band] => List.FirstOrDefault(c => c.Band == band);
    }

    public class RowEnumerator : IEnumerable, IEnumerator
    {
        readonly List<UltraGridRow> rows;
        int index = -1;
        internal RowEnumerator(IEnumerable<UltraGridRow> rows) { this.rows = rows.ToList(); }
        public UltraGridRow Current => rows[index];
        object IEnumerator.Current => Current;
        public bool MoveNext() { return ++index < rows.Count; }
        public void Reset() { index = -1; }
        public IEnumerator GetEnumerator() { Reset(); return this; }
    }

    /// <summary>The rows of one band under one parent (or the top rows of the grid).</summary>
    public class RowsCollection : IEnumerable<UltraGridRow>
    {
        internal readonly List<UltraGridRow> List = new List<UltraGridRow>();
        UltraGridFilterRow filterRow;
        internal RowsCollection(UltraGridBand band, UltraGridRow parentRow) { Band = band; ParentRow = parentRow; }
        internal UltraGridBand Band { get; set; }
        public UltraGridRow ParentRow { get; }
        public int Count => List.Count;
        public UltraGridRow this[int index] => List[index];
        public int IndexOf(UltraGridRow row) { return List.IndexOf(row); }
        public object[] All => List.Cast<object>().ToArray();
        public int VisibleRowCount => List.Count(r => r.IsShown);
        public UltraGridFilterRow FilterRow => filterRow ?? (filterRow = new UltraGridFilterRow(Band, this));
        UltraGridBase Grid => Band?.Layout?.Grid;

        public void ExpandAll(bool recursive)
        {
            foreach (var r in List) { r.Expanded = true; if (recursive && r.ChildBands != null) foreach (var cb in r.ChildBands) cb.Rows.ExpandAll(true); }
            Grid?.LayoutChanged();
        }
        /// <summary>
        /// The recursive argument is ignored here and only this collection's rows are collapsed,
        /// unlike UltraWinGrid, where true also collapses the descendant rows.
        /// </summary>
        public void CollapseAll(bool recursive) { foreach (var r in List) r.Expanded = false; Grid?.LayoutChanged(); }
        public UltraGridRow GetRowAtVisibleIndex(int index) { return Grid?.RowAtVisibleIndex(index); }

        /// <summary>Every row of the given kind under this collection, descending through group-by and child rows.</summary>
        public RowEnumerator GetRowEnumerator(GridRowType rowType, UltraGridBand band, UltraGridBand trivialBand)
        {
            // The trivialBand argument is ignored in this stub. The walk descends only through
            // group-by rows, so rows of child bands are never returned, unlike UltraWinGrid, which
            // also enumerates the rows of child bands.
            return new RowEnumerator(Descendants().Where(r => (rowType == GridRowType.DataRow ? r.IsDataRow : r.IsGroupByRow) && (band == null || r.Band == band)));
        }
        internal IEnumerable<UltraGridRow> Descendants()
        {
            foreach (var r in List)
            {
                yield return r;
                if (r.IsGroupByRow) foreach (var c in ((UltraGridGroupByRow)r).Rows.Descendants()) yield return c;
            }
        }
        internal IEnumerable<UltraGridRow> AllDataRows(UltraGridBand band) { return Descendants().Where(r => r.IsDataRow && r.Band == band); }

        /// <summary>Moves a row to another position in this collection (the order shown, not the list's).</summary>
        public void Move(UltraGridRow row, int newIndex)
        {
            List.Remove(row); List.Insert(Math.Max(0, Math.Min(newIndex, List.Count)), row);
            Grid?.LayoutChanged();
        }
        public void Refresh(RefreshRow action) { Refresh(action, false); }
        public void Refresh(RefreshRow action, bool recursive)
        {
            if (action == RefreshRow.ReloadData) { Grid?.RebuildRows(false); return; }
            if (action == RefreshRow.FireInitializeRow) foreach (var r in (recursive ? Descendants() : List).Where(r => r.IsDataRow).ToList()) Grid?.FireInitializeRow(r, true);
            Grid?.LayoutChanged();
        }
        public IEnumerator<UltraGridRow> GetEnumerator() { return List.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return List.GetEnumerator(); }
    }

    public class CellEnumerator : IEnumerator
    {
        readonly IEnumerator<UltraGridCell> inner;
        internal CellEnumerator(IEnumerable<UltraGridCell> cells) { inner = cells.GetEnumerator(); }
        public UltraGridCell Current => inner.Current;
        object IEnumerator.Current => inner.Current;
        public bool MoveNext() { return inner.MoveNext(); }
        public void Reset() { inner.Reset(); }
    }

    /// <summary>The cells of a row, one per column of its band, made when first asked for.</summary>
    public class CellsCollection : IEnumerable<UltraGridCell>
    {
        readonly UltraGridRow row;
        readonly Dictionary<UltraGridColumn, UltraGridCell> cells = new Dictionary<UltraGridColumn, UltraGridCell>();
        internal CellsCollection(UltraGridRow row) { this.row = row; }
        public UltraGridCell this[UltraGridColumn column]
        {
            get
            {
                UltraGridCell c;
                if (!cells.TryGetValue(column, out c))
                    cells[column] = c = row.IsFilterRow ? new UltraGridFilterCell(row, column) : new UltraGridCell(row, column);
                return c;
            }
        }
        public UltraGridCell this[string key] => this[row.Band.Columns[key]];
        public UltraGridCell this[int index] => this[row.Band.Columns[index]];
        public int Count => row.Band.Columns.Count;
        public bool Exists(string key) { return row.Band.Columns.Exists(key); }
        public CellEnumerator GetEnumerator() { return new CellEnumerator(row.Band.Columns.All.Select(c => this[c])); }
        IEnumerator<UltraGridCell> IEnumerable<UltraGridCell>.GetEnumerator() { return row.Band.Columns.All.Select(c => this[c]).GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class CellAccessibleObject : System.Windows.Forms.AccessibleObject
    {
        readonly UltraGridCell cell;
        internal CellAccessibleObject(UltraGridCell cell) { this.cell = cell; }
        public override string Name { get => cell.Column.Header.Caption; set { } }
        public override string Value { get => cell.Text; set { cell.Value = value; } }
    }

    /// <summary>The value of one column in one row; reads and writes the bound object.</summary>
    public class UltraGridCell : SubObjectBase
    {
        Activation? activation;
        internal UltraGridCell(UltraGridRow row, UltraGridColumn column) { Row = row; Column = column; }
        public UltraGridRow Row { get; }
        public UltraGridColumn Column { get; }
        UltraGridBase Grid => Row.Grid;
        public virtual object Value
        {
            get => Row.GetCellValue(Column);
            set
            {
                Row.SetCellValue(Column, value);
                Grid?.OnCellValueSet(this);
            }
        }
        /// <summary>The text shown: the value list's text for the value, else the value formatted by the column's Format.</summary>
        public virtual string Text
        {
            get
            {
                var v = Value;
                var vl = ValueList ?? Column.ValueList;
                if (vl != null) { var t = vl.GetText(v); if (t != null) return t; }
                v = Column.Editor.Filter(ConversionDirection.EditorToDisplay, v);
                if (v == null || v is DBNull) return Column.NullText ?? "";
                if (v is object[]) return string.Join(", ", ((object[])v).Select(Convert.ToString));
                if (!string.IsNullOrEmpty(Column.Format) && v is IFormattable) return ((IFormattable)v).ToString(Column.Format, null);
                return Convert.ToString(v);
            }
        }
        public ColumnStyle Style { get; set; }
        public Activation Activation { get => activation ?? (Row.Activation != Activation.AllowEdit ? Row.Activation : Column.CellActivation); set => activation = value; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance ButtonAppearance { get; set; } = new Appearance();
        public ValueList ValueList { get; set; }
        public object EditorComponent { get; set; }
        public EmbeddableEditorBase Editor { get; set; }
        public string ToolTipText { get; set; }
        public int SelStart { get; set; }
        public int SelLength { get; set; }
        public bool IsDataCell => Row.IsDataRow;
        public bool IsFilterRowCell => Row.IsFilterRow;
        public bool DroppedDown { get; set; }
        public bool CanEnterEditMode => Activation == Activation.AllowEdit && IsDataCell;
        public bool IsInEditMode => (Grid as UltraGrid)?.IsInEditMode(this) ?? false;
        public bool Selected
        {
            get => (Grid as UltraGrid)?.Selected.Cells.Contains(this) ?? false;
            set { var g = Grid as UltraGrid; if (g == null) return; if (value) g.Selected.Cells.Add(this); else g.Selected.Cells.Remove(this); }
        }
        public System.Windows.Forms.AccessibleObject AccessibilityObject => new CellAccessibleObject(this);
        public void Activate() { if (Grid != null) Grid.ActiveCell = this; }
        public UIElement GetUIElement() { return (Grid as UltraGrid)?.CellElement(this); }
    }

    /// <summary>A cell of the filter row: its value filters the rows of the band.</summary>
    public class UltraGridFilterCell : UltraGridCell
    {
        object value;
        internal UltraGridFilterCell(UltraGridRow row, UltraGridColumn column) : base(row, column) { }
        // Set in edit mode (a program's link or key), the value goes to the editor and filters at once, as an edit does
        // (FilterEvaluationTrigger OnCellValueChange, the default).
        public override object Value { get => value; set { this.value = value; var g = Row.Band.Layout?.Grid as UltraGrid; if (g != null && g.IsInEditMode(this)) { g.SetEditText(Text); ApplyFilters(); } } }
        public override string Text => Convert.ToString(value) ?? "";
        public FilterComparisionOperator? FilterOperator { get; set; }
        public void SelectAll() { SelStart = 0; SelLength = Text.Length; }

        /// <summary>Turns the typed value into the column's filter and hides the rows that do not pass.</summary>
        public void ApplyFilters()
        {
            var filter = Row.Band.ColumnFilters[Column];
            filter.FilterConditions.Clear();
            if (value != null && Convert.ToString(value) != "")
            {
                var op = FilterOperator ?? DefaultOperator(Row.Band.Layout?.Override.FilterOperatorDefaultValue ?? FilterOperatorDefaultValue.Default);
                filter.FilterConditions.Add(op, value);
            }
            Row.Band.Layout?.Grid?.RebuildRows(false);
        }
        static FilterComparisionOperator DefaultOperator(FilterOperatorDefaultValue v)
        {
            FilterComparisionOperator op;
            return v == FilterOperatorDefaultValue.Default || !Enum.TryParse(v.ToString(), out op) ? FilterComparisionOperator.StartsWith : op;
        }
    }

    public class SelectedRowsCollection : IEnumerable<UltraGridRow>
    {
        readonly UltraGrid grid;
        readonly List<UltraGridRow> list = new List<UltraGridRow>();
        internal SelectedRowsCollection(UltraGrid grid) { this.grid = grid; }
        public int Count => list.Count;
        public UltraGridRow this[int index] => list[index];
        public bool Contains(UltraGridRow row) { return list.Contains(row); }
        public void Add(UltraGridRow row) { if (row != null && !list.Contains(row)) { list.Add(row); grid.SelectionChangedByCode(); } }
        public void AddRange(UltraGridRow[] rows) { foreach (var r in rows) Add(r); }
        public void Remove(UltraGridRow row) { if (list.Remove(row)) grid.SelectionChangedByCode(); }
        public void Clear() { if (list.Count == 0) return; list.Clear(); grid.SelectionChangedByCode(); }
        internal void Set(IEnumerable<UltraGridRow> rows) { list.Clear(); list.AddRange(rows); }
        internal void RemoveWhere(Func<UltraGridRow, bool> pred) { list.RemoveAll(r => pred(r)); }
        public UltraGridRow[] All => list.ToArray();
        public RowEnumerator GetEnumerator() { return new RowEnumerator(list); }
        IEnumerator<UltraGridRow> IEnumerable<UltraGridRow>.GetEnumerator() { return list.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class SelectedCellsCollection : IEnumerable<UltraGridCell>
    {
        readonly List<UltraGridCell> list = new List<UltraGridCell>();
        public int Count => list.Count;
        public UltraGridCell this[int index] => list[index];
        public bool Contains(UltraGridCell c) { return list.Contains(c); }
        public void Add(UltraGridCell c) { if (!list.Contains(c)) list.Add(c); }
        public void Remove(UltraGridCell c) { list.Remove(c); }
        public void Clear() { list.Clear(); }
        internal void RemoveWhere(Func<UltraGridCell, bool> pred) { list.RemoveAll(c => pred(c)); }
        public IEnumerator<UltraGridCell> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public class SelectedColsCollection : IEnumerable<ColumnHeader>
    {
        readonly List<ColumnHeader> list = new List<ColumnHeader>();
        public int Count => list.Count;
        public ColumnHeader this[int index] => list[index];
        public void Add(ColumnHeader c) { if (!list.Contains(c)) list.Add(c); }
        public void Clear() { list.Clear(); }
        public IEnumerator<ColumnHeader> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public class Selected
    {
        internal Selected(UltraGrid grid) { Rows = new SelectedRowsCollection(grid); }
        public SelectedRowsCollection Rows { get; }
        public SelectedCellsCollection Cells { get; } = new SelectedCellsCollection();
        public SelectedColsCollection Columns { get; } = new SelectedColsCollection();
    }
}
