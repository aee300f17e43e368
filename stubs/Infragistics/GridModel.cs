// Stand-in for Infragistics UltraWinGrid (layout, bands, columns, rows, cells): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// A simplified model of a grid's layout, in which the layout owns bands and each band owns its
    /// columns, sort entries and column filters. Changes to a column's width, hidden state, caption
    /// or position call the grid's LayoutChanged. Changes to sorting, and clearing all filters,
    /// call RebuildRows instead. Save and Load pass only column, sort and filter settings through
    /// an XML format of their own.
    /// </summary>
    public class GroupByBox
    {
        public bool Hidden { get; set; }
        public GroupByBoxStyle Style { get; set; }
    }

    public class UltraGridOverride
    {
        public SelectType SelectTypeRow { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public RowSizing RowSizing { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public FilterUIType FilterUIType { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public UIElementBorderStyle BorderStyleHeader { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowUpdate { get; set; }
        public AllowAddNew AllowAddNew { get; set; }
        public AllowColMoving AllowColMoving { get; set; }
        public AllowColSizing AllowColSizing { get; set; }
        public FilterOperatorDefaultValue FilterOperatorDefaultValue { get; set; }
        public ColumnAutoSizeMode ColumnAutoSizeMode { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public ShowExpansionIndicator ExpansionIndicator { get; set; }
        public FilterOperandStyle FilterOperandStyle { get; set; }
        public FilterOperatorLocation FilterOperatorLocation { get; set; }
        public FilterEvaluationTrigger FilterEvaluationTrigger { get; set; }
        public FilterClearButtonLocation FilterClearButtonLocation { get; set; }
        public RowFilterAction RowFilterAction { get; set; }
        public RowFilterMode RowFilterMode { get; set; }
        public ColumnSizingArea ColumnSizingArea { get; set; }
        public DefaultableBoolean SelectedAppearancesEnabled { get; set; }
        public DefaultableBoolean ActiveAppearancesEnabled { get; set; }
        public Appearance SelectedRowAppearance { get; set; } = new Appearance();
        public Appearance SelectedCellAppearance { get; set; } = new Appearance();
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();
        public Appearance CardCaptionAppearance { get; set; } = new Appearance();
        public Appearance CardAreaAppearance { get; set; } = new Appearance();
        public Appearance CellAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public Appearance RowAppearance { get; set; } = new Appearance();
        public Appearance RowAlternateAppearance { get; set; } = new Appearance();
        public Appearance RowSelectorAppearance { get; set; } = new Appearance();
        /// <summary>
        /// This stub resets only the three select types, the cell click action and four of the
        /// boolean flags; appearances and every other setting keep their values, whereas the
        /// library's Reset restores all the override's properties to their defaults.
        /// </summary>
        public void Reset() { SelectTypeRow = SelectTypeCol = SelectTypeCell = SelectType.Default; CellClickAction = CellClickAction.Default; AllowRowFiltering = AllowDelete = AllowUpdate = RowSelectors = DefaultableBoolean.Default; }
    }

    /// <summary>Layout of a grid: its bands, the settings they share, and the element tree used for hit tests.</summary>
    public class UltraGridLayout
    {
        internal UltraGridLayout(UltraGridBase grid)
        {
            Grid = grid;
            Bands = new BandsCollection(this);
            BandsSerializer = new BandsCollection(this);
            Bands.Add(Placeholder = new UltraGridBand("", -1)); // band 0 exists before any data is bound
        }
        internal readonly UltraGridBand Placeholder;
        public UltraGridBase Grid { get; }
        public BandsCollection Bands { get; }
        public BandsCollection BandsSerializer { get; }
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public UIElement UIElement => Grid.MainElement;
        public RowsCollection Rows => Grid.Rows;
        public AutoFitStyle AutoFitStyle { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public NewColumnLoadStyle NewColumnLoadStyle { get; set; }
        public NewBandLoadStyle NewBandLoadStyle { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public DefaultableBoolean ColumnChooserEnabled { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }
        public ViewStyle ViewStyle { get; set; } = ViewStyle.MultiBand;
        public RowConnectorStyle RowConnectorStyle { get; set; }
        public TabNavigation TabNavigation { get; set; }
        public Color DefaultSelectedBackColor { get; set; }
        public Color DefaultSelectedForeColor { get; set; }
        public object ScrollBarLook { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance CaptionAppearance { get; set; } = new Appearance();
        public Appearance SplitterBarHorizontalAppearance { get; set; } = new Appearance();
        public Appearance SplitterBarVerticalAppearance { get; set; } = new Appearance();
        public int InterBandSpacing { get; set; } = 10;

        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type) { foreach (var b in Bands) b.PerformAutoResizeColumns(sizeHiddenColumns, type); }
        /// <summary>Puts the layout's settings back to defaults; the bands of the bound data stay.</summary>
        public void Reset() { BandsSerializer.Clear(); Override.Reset(); foreach (var b in Bands) b.Override.Reset(); }

        /// <summary>Writes the column settings of every band (keys, captions, hidden, widths, positions, sorting, filters) as XML.</summary>
        public void Save(Stream stream, PropertyCategories categories)
        {
            var root = new XElement("Layout");
            foreach (var band in Bands)
            {
                var b = new XElement("Band", new XAttribute("Key", band.Key ?? ""));
                foreach (var c in band.Columns)
                    b.Add(new XElement("Column", new XAttribute("Key", c.Key), new XAttribute("Caption", c.Header.Caption ?? ""),
                        new XAttribute("Hidden", c.Hidden), new XAttribute("Width", c.Width), new XAttribute("Position", c.Header.VisiblePosition)));
                if ((categories & PropertyCategories.SortedColumns) != 0)
                    foreach (var s in band.SortedColumns.Entries)
                        b.Add(new XElement("Sort", new XAttribute("Key", s.Column.Key), new XAttribute("Descending", s.Descending), new XAttribute("GroupBy", s.GroupBy)));
                if ((categories & PropertyCategories.ColumnFilters) != 0)
                    foreach (var f in band.ColumnFilters)
                        foreach (var fc in f.FilterConditions)
                            b.Add(new XElement("Filter", new XAttribute("Key", f.Column.Key), new XAttribute("Op", fc.ComparisionOperator), new XAttribute("Value", Convert.ToString(fc.CompareValue))));
                root.Add(b);
            }
            var bytes = System.Text.Encoding.UTF8.GetBytes(root.ToString());
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>Reads what Save wrote into BandsSerializer (and the bound bands of the same key).</summary>
        public void Load(Stream stream, PropertyCategories categories)
        {
            var root = XElement.Load(stream);
            BandsSerializer.Clear();
            foreach (var b in root.Elements("Band"))
            {
                string key = (string)b.Attribute("Key");
                var band = Bands.Exists(key) ? Bands[key] : new UltraGridBand(key, -1);
                foreach (var c in b.Elements("Column"))
                {
                    var col = band.Columns.Exists((string)c.Attribute("Key")) ? band.Columns[(string)c.Attribute("Key")] : band.Columns.Add((string)c.Attribute("Key"));
                    col.Header.Caption = (string)c.Attribute("Caption");
                    col.Hidden = (bool)c.Attribute("Hidden");
                    col.Width = (int)c.Attribute("Width");
                    col.Header.VisiblePosition = (int)c.Attribute("Position");
                }
                if ((categories & PropertyCategories.SortedColumns) != 0)
                {
                    band.SortedColumns.Clear();
                    foreach (var s in b.Elements("Sort"))
                        band.SortedColumns.Add((string)s.Attribute("Key"), (bool)s.Attribute("Descending"), (bool)s.Attribute("GroupBy"));
                }
                if ((categories & PropertyCategories.ColumnFilters) != 0)
                {
                    band.ColumnFilters.ClearConditions();
                    foreach (var f in b.Elements("Filter"))
                        band.ColumnFilters[(string)f.Attribute("Key")].FilterConditions.Add(
                            (FilterComparisionOperator)Enum.Parse(typeof(FilterComparisionOperator), (string)f.Attribute("Op")), (string)f.Attribute("Value"));
                }
                if (!Bands.Contains(band)) BandsSerializer.Add(band);
            }
            Grid.RebuildRows(false);
        }
    }

    public class BandsCollection : KeyedSubObjectsCollectionBase<UltraGridBand>
    {
        internal BandsCollection(UltraGridLayout layout) { Layout = layout; }
        public UltraGridLayout Layout { get; }
        public override UltraGridBand Add(UltraGridBand band) { band.Layout = Layout; return base.Add(band); }
    }

    public class BandHeader
    {
        public string Caption { get; set; }
        public int Height { get; set; } = 20;
        public Appearance Appearance { get; set; } = new Appearance();
    }

    public class CardSettings
    {
        public bool AutoFit { get; set; }
        public CardStyle Style { get; set; }
        public bool ShowCaption { get; set; } = true;
        public string CaptionField { get; set; }
        public int Width { get; set; }
    }

    /// <summary>One level of the bound data: a list and its columns.</summary>
    public class UltraGridBand : KeyedSubObjectBase
    {
        UltraGridLayout layout;
        public UltraGridBand(string key, int parentIndex)
        {
            Key = key;
            Columns = new ColumnsCollection(this);
            SortedColumns = new SortedColumnsCollection(this);
            ColumnFilters = new ColumnFiltersCollection(this);
        }
        public UltraGridLayout Layout { get => layout; internal set => layout = value; }
        public ColumnsCollection Columns { get; }
        public SortedColumnsCollection SortedColumns { get; }
        public ColumnFiltersCollection ColumnFilters { get; }
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public BandHeader Header { get; } = new BandHeader();
        public CardSettings CardSettings { get; } = new CardSettings();
        public bool ColHeadersVisible { get; set; } = true;
        public bool HeaderVisible { get; set; }
        public bool Hidden { get; set; }
        public bool CardView { get; set; }
        public bool ExcludeFromColumnChooser { get; set; }
        public UltraGridBand ParentBand { get; internal set; }
        public int Index => layout == null ? -1 : layout.Bands.IndexOf(this);
        internal PropertyDescriptor ChildProperty;

        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type) { PerformAutoResizeColumns(sizeHiddenColumns, type, AutoResizeColumnWidthOptions.All); }
        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type, AutoResizeColumnWidthOptions options)
        {
            foreach (var c in Columns) if (sizeHiddenColumns || !c.Hidden) c.PerformAutoResize(type, options);
        }
        /// <summary>The first (or last) column shown, by visible position.</summary>
        public UltraGridColumn GetFirstVisibleCol(ColScrollRegion region, bool includeAllBands)
        {
            return Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).FirstOrDefault();
        }
    }

    /// <summary>
    /// Empty in this stub; the library's column scroll region has members such as its position,
    /// width and a way to scroll a column into view.
    /// </summary>
    public class ColScrollRegion { }

    /// <summary>Scrolls the grid's rows.</summary>
    public class RowScrollRegion
    {
        readonly UltraGridBase grid;
        internal RowScrollRegion(UltraGridBase grid) { this.grid = grid; }
        public void ScrollRowIntoView(UltraGridRow row) { (grid as UltraGrid)?.ScrollIntoView(row); }
        public void Scroll(RowScrollAction action) { (grid as UltraGrid)?.ScrollBy(action); }
    }

    public class ColumnHeader : SubObjectBase
    {
        string caption;
        internal ColumnHeader(UltraGridColumn column) { Column = column; }
        public UltraGridColumn Column { get; }
        public string Caption { get => caption ?? Column.Key; set { caption = value; Column.Changed(); } }
        int position;
        public int VisiblePosition { get => position; set { position = value; Column.Changed(); } }
        /// <summary>
        /// The height here is always 20 and the width is the column's Width, rather than a size the
        /// library resolves from the font and header settings.
        /// </summary>
        public Size SizeResolved => new Size(Column.Width, 20);
        public bool Fixed { get; set; }
        public HeaderCheckBoxVisibility CheckBoxVisibility { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public string ToolTipText { get; set; }
    }

    /// <summary>A column of a band: bound to a property of the band's list objects, or unbound.</summary>
    public class UltraGridColumn : KeyedSubObjectBase
    {
        bool hidden;
        int width = 100;
        public UltraGridColumn(string key) { Key = key; Header = new ColumnHeader(this); }
        public UltraGridBand Band { get; internal set; }
        internal PropertyDescriptor Property;
        internal void Changed() { Band?.Layout?.Grid?.LayoutChanged(); }
        public ColumnHeader Header { get; }
        public bool Hidden { get => hidden; set { hidden = value; Changed(); } }
        public int Width { get => width; set { width = value; Changed(); } }
        public int MinWidth { get; set; }
        public int MaxWidth { get; set; }
        public Activation CellActivation { get; set; }
        public ColumnStyle Style { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
        public ValueList ValueList { get; set; }
        public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
        public string Format { get; set; }
        public SortIndicator SortIndicator
        {
            get { var e = Band?.SortedColumns.Entries.FirstOrDefault(s => s.Column == this); return e == null ? SortIndicator.None : e.Descending ? SortIndicator.Descending : SortIndicator.Ascending; }
            set { if (Band == null) return; if (value == SortIndicator.Ascending || value == SortIndicator.Descending) Band.SortedColumns.Add(this, value == SortIndicator.Descending); else Band.SortedColumns.Remove(this); }
        }
        public string NullText { get; set; }
        public Nullable Nullable { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public DefaultableBoolean AllowGroupBy { get; set; }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public DefaultableBoolean SupportDataErrorInfo { get; set; }
        public FilterOperandStyle FilterOperandStyle { get; set; }
        public System.Windows.Forms.CharacterCasing CharacterCasing { get; set; }
        public Appearance CellAppearance { get; set; } = new Appearance();
        public Appearance CellButtonAppearance { get; set; } = new Appearance();
        public Appearance FilterOperatorAppearance { get; set; } = new Appearance();
        /// <summary>
        /// Always a text editor in this stub, whatever the column's Style or data type, while the
        /// library picks the editor from those settings.
        /// </summary>
        public EmbeddableEditorBase Editor { get; } = new EditorWithText();
        public object EditorComponent { get; set; }
        public Type DataType => Property?.PropertyType ?? typeof(object);
        public bool IsBound => Property != null;
        public int Index => Band == null ? -1 : Band.Columns.IndexOf(this);

        public void PerformAutoResize() { PerformAutoResize(PerformAutoSizeType.VisibleRows, AutoResizeColumnWidthOptions.All); }
        public void PerformAutoResize(PerformAutoSizeType type) { PerformAutoResize(type, AutoResizeColumnWidthOptions.All); }
        public void PerformAutoResize(PerformAutoSizeType type, bool includeHeader) { PerformAutoResize(type, includeHeader ? AutoResizeColumnWidthOptions.All : AutoResizeColumnWidthOptions.IncludeCells); }
        /// <summary>Sets the width to fit the longest text of the header and the cells.</summary>
        public void PerformAutoResize(PerformAutoSizeType type, AutoResizeColumnWidthOptions options)
        {
            var grid = Band?.Layout?.Grid;
            var font = grid?.Font ?? System.Windows.Forms.Control.DefaultFont;
            int w = (options & AutoResizeColumnWidthOptions.IncludeHeader) != 0 ? System.Windows.Forms.TextRenderer.MeasureText(Header.Caption ?? "", font).Width : 0;
            if (grid != null && (options & AutoResizeColumnWidthOptions.IncludeCells) != 0)
                foreach (var r in grid.Rows.AllDataRows(Band))
                    w = Math.Max(w, System.Windows.Forms.TextRenderer.MeasureText(r.Cells[this].Text, font).Width);
            Width = Math.Max(MinWidth, w + 12);
        }
        /// <summary>The visible column next to (or before) this one, by visible position.</summary>
        public UltraGridColumn GetRelatedVisibleColumn(VisibleRelation relation)
        {
            var cols = Band.Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).ToList();
            int i = cols.IndexOf(this);
            switch (relation)
            {
                case VisibleRelation.First: return cols.FirstOrDefault();
                case VisibleRelation.Last: return cols.LastOrDefault();
                case VisibleRelation.Next: return i >= 0 && i + 1 < cols.Count ? cols[i + 1] : null;
                default: return i > 0 ? cols[i - 1] : null;
            }
        }
    }

    public class ColumnEnumerator : IEnumerator
    {
        readonly IEnumerator<UltraGridColumn> inner;
        internal ColumnEnumerator(IEnumerable<UltraGridColumn> cols) { inner = cols.GetEnumerator(); }
        public UltraGridColumn Current => inner.Current;
        object IEnumerator.Current => inner.Current;
        public bool MoveNext() { return inner.MoveNext(); }
        public void Reset() { inner.Reset(); }
    }

    public class ColumnsCollection : KeyedSubObjectsCollectionBase<UltraGridColumn>
    {
        readonly UltraGridBand band;
        internal ColumnsCollection(UltraGridBand band) { this.band = band; }
        public override UltraGridColumn Add(UltraGridColumn column)
        {
            column.Band = band;
            if (column.Header.VisiblePosition == 0 && Count > 0) column.Header.VisiblePosition = Count;
            base.Add(column);
            column.Changed();
            return column;
        }
        public UltraGridColumn Add(string key) { return Add(new UltraGridColumn(key)); }
        public void AddRange(object[] columns) { foreach (UltraGridColumn c in columns) Add(c); }
        public UltraGridColumn Add(string key, string caption) { var c = Add(key); c.Header.Caption = caption; return c; }
        public new ColumnEnumerator GetEnumerator() { return new ColumnEnumerator(List); }
    }

    /// <summary>The columns a band sorts (and groups) its rows by, in order.</summary>
    public class SortedColumnsCollection : IEnumerable<UltraGridColumn>
    {
        internal class Entry { public UltraGridColumn Column; public bool Descending; public bool GroupBy; }
        readonly UltraGridBand band;
        internal readonly List<Entry> Entries = new List<Entry>();
        internal SortedColumnsCollection(UltraGridBand band) { this.band = band; }
        public int Count => Entries.Count;
        public UltraGridColumn this[int index] => Entries[index].Column;
        public UltraGridColumn this[string key] => Entries.First(e => string.Equals(e.Column.Key, key, StringComparison.OrdinalIgnoreCase)).Column;
        public UltraGridColumn Add(string key, bool descending) { return Add(band.Columns[key], descending, false); }
        public UltraGridColumn Add(string key, bool descending, bool groupBy) { return Add(band.Columns[key], descending, groupBy); }
        public UltraGridColumn Add(UltraGridColumn column, bool descending) { return Add(column, descending, false); }
        public UltraGridColumn Add(UltraGridColumn column, bool descending, bool groupBy)
        {
            Entries.RemoveAll(e => e.Column == column);
            var entry = new Entry { Column = column, Descending = descending, GroupBy = groupBy };
            if (groupBy) Entries.Insert(Entries.Count(e => e.GroupBy), entry); else Entries.Add(entry);
            band.Layout?.Grid?.RebuildRows(false);
            return column;
        }
        public void Remove(UltraGridColumn column) { Entries.RemoveAll(e => e.Column == column); band.Layout?.Grid?.RebuildRows(false); }
        public void Clear() { Entries.Clear(); band.Layout?.Grid?.RebuildRows(false); }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return Entries.Select(e => e.Column).GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class FilterCondition
    {
        public FilterCondition(FilterComparisionOperator op, object compareValue) { ComparisionOperator = op; CompareValue = compareValue; }
        public FilterComparisionOperator ComparisionOperator { get; set; }
        public object CompareValue { get; set; }

        /// <summary>Whether a cell's value passes this condition (texts compare without regard to case).</summary>
        public bool Matches(object value)
        {
            string v = Convert.ToString(value) ?? "", c = Convert.ToString(CompareValue) ?? "";
            int cmp;
            try { cmp = value is IComparable && CompareValue != null && !(value is string) ? ((IComparable)value).CompareTo(Convert.ChangeType(CompareValue, value.GetType())) : string.Compare(v, c, StringComparison.OrdinalIgnoreCase); }
            catch (Exception) { cmp = string.Compare(v, c, StringComparison.OrdinalIgnoreCase); }
            var ic = StringComparison.OrdinalIgnoreCase;
            switch (ComparisionOperator)
            {
                case FilterComparisionOperator.Equals: return cmp == 0;
                case FilterComparisionOperator.NotEquals: return cmp != 0;
                case FilterComparisionOperator.LessThan: return cmp < 0;
                case FilterComparisionOperator.LessThanOrEqualTo: return cmp <= 0;
                case FilterComparisionOperator.GreaterThan: return cmp > 0;
                case FilterComparisionOperator.GreaterThanOrEqualTo: return cmp >= 0;
                case FilterComparisionOperator.StartsWith: return v.StartsWith(c, ic);
                case FilterComparisionOperator.DoesNotStartWith: return !v.StartsWith(c, ic);
                case FilterComparisionOperator.EndsWith: return v.EndsWith(c, ic);
                case FilterComparisionOperator.DoesNotEndWith: return !v.EndsWith(c, ic);
                case FilterComparisionOperator.DoesNotContain: return v.IndexOf(c, ic) < 0;
                case FilterComparisionOperator.Like: return Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(v, c, Microsoft.VisualBasic.CompareMethod.Text);
                case FilterComparisionOperator.NotLike: return !Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(v, c, Microsoft.VisualBasic.CompareMethod.Text);
                case FilterComparisionOperator.Match: return System.Text.RegularExpressions.Regex.IsMatch(v, c);
                case FilterComparisionOperator.DoesNotMatch: return !System.Text.RegularExpressions.Regex.IsMatch(v, c);
                default: return v.IndexOf(c, ic) >= 0;
            }
        }
    }

    public class FilterConditionsCollection : IEnumerable<FilterCondition>
    {
        readonly List<FilterCondition> list = new List<FilterCondition>();
        public int Count => list.Count;
        public FilterCondition this[int index] => list[index];
        public FilterCondition Add(FilterComparisionOperator op, object compareValue) { var c = new FilterCondition(op, compareValue); list.Add(c); return c; }
        public void Clear() { list.Clear(); }
        public IEnumerator<FilterCondition> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public class ColumnFilter
    {
        internal ColumnFilter(UltraGridColumn column) { Column = column; }
        public UltraGridColumn Column { get; }
        public FilterConditionsCollection FilterConditions { get; } = new FilterConditionsCollection();
        public void ClearFilterConditions() { FilterConditions.Clear(); }
    }

    /// <summary>The filters of a band's columns; a row shows only when it passes all of them.</summary>
    public class ColumnFiltersCollection : IEnumerable<ColumnFilter>
    {
        readonly UltraGridBand band;
        readonly Dictionary<UltraGridColumn, ColumnFilter> filters = new Dictionary<UltraGridColumn, ColumnFilter>();
        internal ColumnFiltersCollection(UltraGridBand band) { this.band = band; }
        public ColumnFilter this[UltraGridColumn column] { get { ColumnFilter f; if (!filters.TryGetValue(column, out f)) filters[column] = f = new ColumnFilter(column); return f; } }
        public ColumnFilter this[string key] => this[band.Columns[key]];
        public int Count => filters.Count;
        /// <summary>Clears the filters and the filter row's cells, which show them.</summary>
        public void ClearAllFilters()
        {
            ClearConditions();
            var g = band.Layout?.Grid;
            if (g != null && g.Rows.Band == band) foreach (UltraGridCell c in g.Rows.FilterRow.Cells) c.Value = null;
            g?.RebuildRows(false);
        }
        internal void ClearConditions() { filters.Clear(); }
        internal bool Passes(UltraGridRow row) { return filters.Values.All(f => f.FilterConditions.All(c => c.Matches(row.GetCellValue(f.Column)))); }
        public IEnumerator<ColumnFilter> GetEnumerator() { return filters.Values.Where(f => f.FilterConditions.Count > 0).GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
