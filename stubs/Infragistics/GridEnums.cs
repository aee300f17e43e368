// Stand-in for Infragistics UltraWinGrid (enums, event args and delegates): written from this project's callers.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>
    /// Imitates the UltraWinGrid enums, event-argument classes and event delegates that this
    /// project's grid code refers to, along with a resource customizer, so that code can compile
    /// against them. The types only hold values and raise no events. Each event-argument class
    /// keeps the values passed to its constructor. ResourceCustomizer keeps customized texts in a
    /// dictionary by name: setting a name again replaces its text, and a name that was never set
    /// reads back as null.
    /// </summary>
    public enum AutoFitStyle { None, ResizeAllColumns, ExtendLastColumn }
    public enum Activation { AllowEdit, ActivateOnly, NoEdit, Disabled }
    public enum CellClickAction { Default, Edit, RowSelect, CellSelect, EditAndSelectText }
    public enum SelectType { Default, None, Single, Extended, SingleAutoDrag, ExtendedAutoDrag }
    public enum PerformAutoSizeType { None, VisibleRows, AllRowsInBand, AllRowsInColumn }
    public enum ColumnStyle { Default, Edit, EditButton, CheckBox, TriStateCheckBox, DropDown, DropDownList, DropDownValidate, Button, DropDownCalendar, Date, DateTime, Time, URL, Integer, Double, Currency, Image, FormattedText, ImageWithShadow, DoubleWithSpin, DoublePositive, DateTimeWithoutDropDown }
    /// <summary>
    /// The grid's ButtonDisplayStyle, as a VB module member: VB files that import both Infragistics.Win and
    /// Infragistics.Win.UltraWinGrid still find Infragistics.Win.ButtonDisplayStyle (the type of the columns'
    /// property) without ambiguity; the values convert by number (Always, OnMouseEnter are the same).
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class GridButtonDisplayStyle { public enum ButtonDisplayStyle { Always, OnMouseEnter, OnCellActivate, OnRowActivate } }
    public enum HeaderClickAction { Default, Select, SortSingle, SortMulti, ExternalSortSingle, ExternalSortMulti }
    public enum RowSizing { Default, Fixed, Free, AutoFixed, AutoFree, Synchronized }
    public enum UltraGridAction { EnterEditMode, ExitEditMode, BelowCell, AboveCell, NextRow, PrevRow, NextCell, PrevCell, FirstRowInGrid, LastRowInGrid, ToggleCheckbox, CommitRow, DeleteRows, ActivateCell, EnterEditModeAndDropdown, ToggleDropdown, UndoCell }
    public enum FilterUIType { Default, HeaderIcons, FilterRow }
    public enum ScrollStyle { Default, Deferred, Immediate }
    public enum NewColumnLoadStyle { Show, Hide }
    public enum NewBandLoadStyle { Show, Hide, Rebuild }
    public enum ScrollBounds { ScrollToLastItem, ScrollToFill }
    public enum ColumnAutoSizeMode { Default, None, VisibleRows, SiblingRowsOnly, AllRowsInBand }
    public enum SortIndicator { None, Ascending, Descending, Disabled }
    public enum CardStyle { StandardLabels, MergedLabels, Compressed, VariableHeight }
    public enum FilterComparisionOperator { Equals, NotEquals, LessThan, LessThanOrEqualTo, GreaterThan, GreaterThanOrEqualTo, Like, Match, NotLike, DoesNotMatch, StartsWith, DoesNotStartWith, EndsWith, DoesNotEndWith, Contains, DoesNotContain, Custom }
    public enum FilterOperatorDefaultValue { Default, Equals, NotEquals, LessThan, LessThanOrEqualTo, GreaterThan, GreaterThanOrEqualTo, Like, Match, NotLike, DoesNotMatch, StartsWith, DoesNotStartWith, EndsWith, DoesNotEndWith, Contains, DoesNotContain }
    public enum RefreshRow { None, RefreshDisplay, FireInitializeRow, ReloadData }
    public enum RowSelectorHeaderStyle { Default, None, ExtendFirstColumn, SeparateElement, ColumnChooserButton, ColumnChooserButtonFixedSize }
    public enum ViewStyleBand { Vertical, Horizontal, OutlookGroupBy }
    public enum ViewStyle { SingleBand, MultiBand }
    public enum AllowColMoving { Default, NotAllowed, WithinBand, WithinGroup }
    [Flags] public enum AutoResizeColumnWidthOptions { IncludeHeader = 1, IncludeCells = 2, IncludeSummaryRows = 4, All = 7 }
    public enum ExcludeFromColumnChooser { Default, True, False }
    [Flags] public enum PropertyCategories { None = 0, AppearanceCollection = 1, Bands = 4, Groups = 8, SortedColumns = 32, Summaries = 64, ValueLists = 128, ColumnFilters = 4096, General = 8192, All = 0xFFFF }
    public enum UltraComboAction { Dropdown, CloseDropdown, ToggleDropdown }
    public enum UltraComboStyle { Default, DropDown, DropDownList }
    public enum AllowAddNew { Default, No, Yes, TemplateOnTop, TemplateOnBottom, FixedAddRowOnTop, FixedAddRowOnBottom }
    public enum AllowColSizing { Default, None, Free, Synchronized }
    public enum ColumnSizingArea { Default, HeadersOnly, CellsOnly, EntireColumn }
    public enum FilterClearButtonLocation { Default, Row, Cell, RowAndCell, Hidden }
    public enum FilterEvaluationTrigger { Default, OnCellValueChange, OnLeaveCell, OnLeaveRow, OnEnterKey, OnEnterKeyOrLeaveCell, OnEnterKeyOrLeaveRow }
    public enum FilterOperandStyle { Default, None, Disabled, Edit, Combo, DropDownList, FilterUIProvider }
    public enum FilterOperatorLocation { Default, WithOperand, AboveOperand, Hidden }
    public enum GridRowType { DataRow, GroupByRow }
    public enum GroupByBoxStyle { Full, Compact }
    public enum HeaderCheckBoxVisibility { Default, Never, Always, WhenUsingCheckEditor }
    public enum Nullable { Automatic, Null, EmptyString, Nothing, Disallow }
    public enum RowConnectorStyle { Default, None, Dotted, Dashed, Solid, Inset, Raised }
    public enum RowFilterAction { Default, DisableFilteredOutRows, HideFilteredOutRows, AppearancesOnly }
    public enum RowFilterMode { Default, AllRowsInBand, SiblingRowsOnly }
    public enum RowScrollAction { LineUp, LineDown, PageUp, PageDown, Top, Bottom }
    public enum TabNavigation { NextCell, NextControl, NextControlOnLastCell }
    public enum VisibleRelation { First, Last, Next, Previous }
    public enum ShowExpansionIndicator { Default, Always, Never, CheckOnExpand, CheckOnDisplay }

    public class InitializeLayoutEventArgs : EventArgs
    {
        public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; }
        public UltraGridLayout Layout { get; }
    }
    public class InitializeRowEventArgs : EventArgs
    {
        public InitializeRowEventArgs(UltraGridRow row, bool reInitialize) { Row = row; ReInitialize = reInitialize; }
        public UltraGridRow Row { get; }
        public bool ReInitialize { get; }
    }
    public class InitializeGroupByRowEventArgs : EventArgs
    {
        public InitializeGroupByRowEventArgs(UltraGridGroupByRow row) { Row = row; }
        public UltraGridGroupByRow Row { get; }
    }
    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; }
    }
    public class ClickCellEventArgs : CellEventArgs { public ClickCellEventArgs(UltraGridCell cell) : base(cell) { } }
    public class DoubleClickCellEventArgs : CellEventArgs { public DoubleClickCellEventArgs(UltraGridCell cell) : base(cell) { } }
    public class DoubleClickRowEventArgs : EventArgs
    {
        public DoubleClickRowEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; }
    }
    public class RowEventArgs : EventArgs
    {
        public RowEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; }
    }
    public class AfterSelectChangeEventArgs : EventArgs
    {
        public AfterSelectChangeEventArgs(Type type) { Type = type; }
        public Type Type { get; }
    }
    public class BeforeRowsDeletedEventArgs : CancelEventArgs
    {
        public BeforeRowsDeletedEventArgs(UltraGridRow[] rows, bool displayPromptMsg) { Rows = rows; DisplayPromptMsg = displayPromptMsg; }
        public UltraGridRow[] Rows { get; }
        public bool DisplayPromptMsg { get; set; }
    }
    public class CancelableCellEventArgs : CancelEventArgs
    {
        public CancelableCellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; }
    }
    public class AfterBandHiddenChangedEventArgs : EventArgs { public UltraGridBand Band { get; internal set; } }
    public class AfterRowEditTemplateDisplayedEventArgs : EventArgs { }
    public class AfterRowFilterChangedEventArgs : EventArgs { public UltraGridColumn Column { get; internal set; } }
    public class SelectionDragEventArgs : CancelEventArgs { }

    public delegate void InitializeLayoutEventHandler(object sender, InitializeLayoutEventArgs e);
    public delegate void InitializeRowEventHandler(object sender, InitializeRowEventArgs e);
    public delegate void InitializeGroupByRowEventHandler(object sender, InitializeGroupByRowEventArgs e);
    public delegate void CellEventHandler(object sender, CellEventArgs e);
    public delegate void ClickCellEventHandler(object sender, ClickCellEventArgs e);
    public delegate void DoubleClickCellEventHandler(object sender, DoubleClickCellEventArgs e);
    public delegate void DoubleClickRowEventHandler(object sender, DoubleClickRowEventArgs e);
    public delegate void AfterSelectChangeEventHandler(object sender, AfterSelectChangeEventArgs e);
    public delegate void BeforeRowsDeletedEventHandler(object sender, BeforeRowsDeletedEventArgs e);
    public delegate void CancelableCellEventHandler(object sender, CancelableCellEventArgs e);
    public delegate void AfterBandHiddenChangedEventHandler(object sender, AfterBandHiddenChangedEventArgs e);
    public delegate void AfterRowEditTemplateDisplayedEventHandler(object sender, AfterRowEditTemplateDisplayedEventArgs e);
    public delegate void AfterRowFilterChangedEventHandler(object sender, AfterRowFilterChangedEventArgs e);
    public delegate void RowEventHandler(object sender, RowEventArgs e);
    public delegate void SelectionDragEventHandler(object sender, SelectionDragEventArgs e);

    /// <summary>Texts the grid shows that a program may replace.</summary>
    public static class Resources
    {
        public static readonly ResourceCustomizer Customizer = new ResourceCustomizer();
    }
    public class ResourceCustomizer
    {
        readonly System.Collections.Generic.Dictionary<string, string> strings = new System.Collections.Generic.Dictionary<string, string>();
        public void SetCustomizedString(string name, string value) { strings[name] = value; }
        public string GetCustomizedString(string name) { string s; return strings.TryGetValue(name, out s) ? s : null; }
    }
}
