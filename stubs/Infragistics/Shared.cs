// Stand-in for Infragistics Win / Shared (appearance, value lists, UI elements, editor filters): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Shared
{
    /// <summary>Base of the sub-objects (tools, bands, columns, panes...) that carry a Tag.</summary>
    public class SubObjectBase
    {
        public object Tag { get; set; }
    }

    /// <summary>A sub-object reached by its key.</summary>
    public class KeyedSubObjectBase : SubObjectBase
    {
        public virtual string Key { get; set; }
    }

    /// <summary>Ordered list of sub-objects reachable by index or by key (case-insensitive, as the callers look keys up).</summary>
    public class KeyedSubObjectsCollectionBase<T> : IEnumerable<T>, ICollection where T : class
    {
        protected readonly List<T> List = new List<T>();
        public event EventHandler Changed;

        protected virtual string KeyOf(T item) { return (item as KeyedSubObjectBase)?.Key; }
        protected void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        public int Count => List.Count;
        public T this[int index] => List[index];
        public T this[string key]
        {
            get
            {
                int i = IndexOf(key);
                if (i < 0) throw new ArgumentException("Key not found: " + key, nameof(key));
                return List[i];
            }
        }
        public int IndexOf(string key)
        {
            for (int i = 0; i < List.Count; i++)
                if (string.Equals(KeyOf(List[i]), key, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }
        public int IndexOf(T item) { return List.IndexOf(item); }
        public bool Exists(string key) { return IndexOf(key) >= 0; }
        public bool Contains(T item) { return List.Contains(item); }
        public virtual T Add(T item) { List.Add(item); OnChanged(); return item; }
        public void AddRange(T[] items) { foreach (var i in items) Add(i); }
        public virtual void Insert(int index, T item) { List.Insert(index, item); OnChanged(); }
        public virtual void Remove(T item) { List.Remove(item); OnChanged(); }
        public void Remove(string key) { int i = IndexOf(key); if (i >= 0) RemoveAt(i); }
        public void RemoveAt(int index) { Remove(List[index]); }
        public virtual void Clear() { List.Clear(); OnChanged(); }
        public T[] All => List.ToArray();
        public IEnumerator<T> GetEnumerator() { return List.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return List.GetEnumerator(); }
        void ICollection.CopyTo(Array array, int index) { ((ICollection)List).CopyTo(array, index); }
        bool ICollection.IsSynchronized => false;
        object ICollection.SyncRoot => List;
    }
}

namespace Infragistics.Win
{
    using Infragistics.Shared;

    public enum DefaultableBoolean { Default, True, False }
    public enum HAlign { Default, Left, Center, Right }
    public enum VAlign { Default, Top, Middle, Bottom }
    public enum UIElementBorderStyle { Default, None, Solid, Inset, Raised, Dotted, Dashed, Etched, InsetSoft, RaisedSoft, Rounded1, Rounded4, TwoColor, SolidFill }
    public enum GradientStyle { Default, None, Vertical, Horizontal, ForwardDiagonal, BackwardDiagonal, Elliptical, Rectangular, Circular, VerticalBump, HorizontalBump, GlassTop20, GlassTop37, GlassTop50 }
    public enum DropDownStyle { Default, DropDown, DropDownList }
    public enum ButtonDisplayStyle { Always, OnMouseEnter, OnFocus, OnMouseEnterOrFocus, Never }
    public enum EditorWithComboValueSource { Default, SelectedItem, CheckedItems }
    public enum ItemCheckArea { Default, CheckBox, Item }
    public enum CheckStyle { None, CheckBox, TriStateCheckBox }
    public enum ToolTipImage { Default, None, Info, Warning, Error, Custom }
    public enum UIElementButtonStyle { Default, Button, Button3D, Borderless, Flat, FlatBorderless, Popup, PopupBorderless, ScenicRibbonButton, VisualStudio2005Button, Office2007RibbonButton, Office2010Button, Office2013Button, WindowsVistaButton }
    public enum Alpha { Default, Opaque, Transparent, UseAlphaLevel }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }
    public enum ValueListDisplayStyle { Default, DisplayText, DataValue, Picture, DisplayTextAndPicture, DataValueAndPicture }
    public enum ConversionDirection { EditorToOwner, OwnerToEditor, EditorToDisplay, DisplayToEditor }
    [Flags]
    public enum DrawPhase
    {
        None = 0, BeforeDrawElement = 1, AfterDrawElement = 2, BeforeDrawBackColor = 4, AfterDrawBackColor = 8,
        BeforeDrawImageBackground = 16, AfterDrawImageBackground = 32, BeforeDrawBorders = 64, AfterDrawBorders = 128,
        BeforeDrawForeground = 256, AfterDrawForeground = 512, BeforeDrawImage = 1024, AfterDrawImage = 2048,
        BeforeDrawChildElements = 4096, AfterDrawChildElements = 8192, BeforeDrawFocus = 16384, AfterDrawFocus = 32768
    }
    public enum ImageBackgroundStyle { Default, Centered, Stretched, Tiled }
    public enum ColorRenderMode { Default, Normal, GrayScale }
    public enum ScaleImage { Default, Never, OnlyWhenNeeded, Always }
    public enum SpinButtonItem { First, Last, PreviousItem, NextItem, PreviousPage, NextPage }
    public enum ValueListSortStyle { None, Ascending, Descending, AscendingByValue, DescendingByValue }

    /// <summary>Font settings of an appearance (appearance only).</summary>
    public class FontData
    {
        public string Name { get; set; }
        public float SizeInPoints { get; set; }
        public DefaultableBoolean Bold { get; set; }
        public DefaultableBoolean Italic { get; set; }
        public DefaultableBoolean Underline { get; set; }
        public DefaultableBoolean Strikeout { get; set; }
        public string BoldAsString { get => Bold.ToString(); set => Bold = Parse(value); }
        public string ItalicAsString { get => Italic.ToString(); set => Italic = Parse(value); }
        public string UnderlineAsString { get => Underline.ToString(); set => Underline = Parse(value); }
        public string StrikeoutAsString { get => Strikeout.ToString(); set => Strikeout = Parse(value); }
        static DefaultableBoolean Parse(string s) { DefaultableBoolean b; return Enum.TryParse(s, true, out b) ? b : DefaultableBoolean.Default; }
        public void Reset() { Name = null; SizeInPoints = 0; Bold = Italic = Underline = Strikeout = DefaultableBoolean.Default; }
    }

    public class AppearanceBase : SubObjectBase { }

    /// <summary>Colours, image and alignment of an element. Plain settings; the stand-in controls take over colours and image where they can.</summary>
    public class Appearance : AppearanceBase, ICloneable
    {
        public Appearance() { }
        public Appearance(string key) { Key = key; }
        public string Key { get; set; }
        public object Image { get; set; }
        public Image ImageBackground { get; set; }
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public Color BackColorDisabled { get; set; }
        public Color ForeColor { get; set; }
        public Color ForeColorDisabled { get; set; }
        public Color BorderColor { get; set; }
        public Color BorderColor2 { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public HAlign TextHAlign { get; set; }
        public VAlign TextVAlign { get; set; }
        public HAlign ImageHAlign { get; set; }
        public VAlign ImageVAlign { get; set; }
        public string TextHAlignAsString { get => TextHAlign.ToString(); set { HAlign h; if (Enum.TryParse(value, true, out h)) TextHAlign = h; } }
        public string TextVAlignAsString { get => TextVAlign.ToString(); set { VAlign v; if (Enum.TryParse(value, true, out v)) TextVAlign = v; } }
        public ImageBackgroundStyle ImageBackgroundStyle { get; set; }
        public Alpha ThemedElementAlpha { get; set; }
        public Alpha ImageBackgroundAlpha { get; set; }
        public Alpha BorderAlpha { get; set; }
        public FontData FontData { get; } = new FontData();
        /// <summary>
        /// Reset in this stub leaves BackGradientStyle, the image alignments, ImageBackgroundStyle
        /// and the three alpha settings as they were, whereas Infragistics resets every property of
        /// the appearance to its default.
        /// </summary>
        public void Reset() { var a = new Appearance(); Image = null; ImageBackground = null; BackColor = BackColor2 = ForeColor = BorderColor = BorderColor2 = BackColorDisabled = ForeColorDisabled = Color.Empty; TextHAlign = HAlign.Default; TextVAlign = VAlign.Default; FontData.Reset(); }
        public void ResetBackColor() { BackColor = Color.Empty; }
        public void ResetBackColor2() { BackColor2 = Color.Empty; }
        public void ResetForeColor() { ForeColor = Color.Empty; }
        public void ResetBorderColor() { BorderColor = Color.Empty; }
        /// <summary>
        /// MemberwiseClone here makes the clone share the same FontData object with the original,
        /// so a font change on either one shows on both; in Infragistics a cloned appearance
        /// carries its own font settings.
        /// </summary>
        public object Clone() { return MemberwiseClone(); }
    }

    /// <summary>Named appearances of a control.</summary>
    public class AppearancesCollection : KeyedSubObjectsCollectionBase<Appearance>
    {
        protected override string KeyOf(Appearance item) { return item.Key; }
        public Appearance Add(string key) { return Add(new Appearance(key)); }
    }

    /// <summary>The resolved colours a draw filter may change.</summary>
    public class AppearanceData
    {
        public Color ForeColor { get; set; }
        public Color BackColor { get; set; }
    }

    /// <summary>A rectangle of a control that knows what it shows (its contexts: a cell, a row, a tool...).</summary>
    public class UIElement
    {
        readonly List<object> contexts = new List<object>();
        readonly List<UIElement> children = new List<UIElement>();
        readonly Control control;
        internal Func<Point, UIElement> HitTester;

        public UIElement(UIElement parent, params object[] contexts)
        {
            Parent = parent;
            parent?.children.Add(this);
            this.contexts.AddRange(contexts);
        }
        internal UIElement(Control control, Func<Point, UIElement> hitTester) { this.control = control; HitTester = hitTester; }

        public UIElement Parent { get; }
        public Rectangle Rect { get; set; }
        public Control Control => control ?? Parent?.Control;
        public UIElement LastElementEntered { get; internal set; }

        public UIElement ElementFromPoint(Point point)
        {
            if (HitTester != null) return HitTester(point);
            if (!Rect.Contains(point)) return null;
            foreach (var c in children) { var e = c.ElementFromPoint(point); if (e != null) return e; }
            return this;
        }
        public object GetContext(Type type) { return GetContext(type, true); }
        public object GetContext(Type type, bool checkParentElementContexts)
        {
            foreach (var c in contexts) if (c != null && (type == null || type.IsInstanceOfType(c))) return c;
            return checkParentElementContexts ? Parent?.GetContext(type, true) : null;
        }
        public UIElement GetAncestor(Type type)
        {
            for (var p = Parent; p != null; p = p.Parent) if (type.IsInstanceOfType(p)) return p;
            return null;
        }
        public UIElement GetDescendant(Type type)
        {
            foreach (var c in children) { if (type.IsInstanceOfType(c)) return c; var d = c.GetDescendant(type); if (d != null) return d; }
            return null;
        }
    }

    public class ImageUIElement : UIElement
    {
        public ImageUIElement(UIElement parent, Image image, params object[] contexts) : base(parent, contexts) { Image = image; }
        public Image Image { get; set; }
    }

    public class EditorButtonUIElement : UIElement
    {
        public EditorButtonUIElement(UIElement parent, UltraWinEditors.EditorButtonBase button) : base(parent, button) { Button = button; }
        public UltraWinEditors.EditorButtonBase Button { get; }
    }

    /// <summary>The text box an editor shows while it is in edit mode.</summary>
    public class EmbeddableTextBox : TextBox
    {
        // Mono's text box takes Alt+Down as a dialog key and raises no KeyDown; the editor drops its list on it.
        protected override bool IsInputKey(Keys keyData) { return keyData == (Keys.Alt | Keys.Down) || base.IsInputKey(keyData); }
    }

    public class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element) { Element = element; }
        public UIElement Element { get; }
    }
    public delegate void UIElementEventHandler(object sender, UIElementEventArgs e);

    public struct UIElementDrawParams
    {
        public UIElement Element { get; set; }
        public AppearanceData AppearanceData { get; set; }
    }

    public interface IUIElementDrawFilter
    {
        bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams);
        DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams);
    }

    public interface IConditionContextProvider { }

    public interface ICondition : ICloneable
    {
        bool Matches(object value, IConditionContextProvider contextProvider);
        event EventHandler PropertyChanged;
    }

    public class EditorDataFilterConvertArgs : EventArgs
    {
        public EditorDataFilterConvertArgs(EmbeddableEditorBase editor, ConversionDirection direction, object value)
        { Editor = editor; Direction = direction; Value = value; }
        public EmbeddableEditorBase Editor { get; }
        public ConversionDirection Direction { get; }
        public object Value { get; }
        public bool Handled { get; set; }
        public bool IsValid { get; set; } = true;
    }

    public interface IEditorDataFilter
    {
        object Convert(EditorDataFilterConvertArgs conversionArgs);
    }

    /// <summary>The editor behind a cell or an editor control: its value, text and data filter.</summary>
    public class EmbeddableEditorBase
    {
        internal Func<object> ValueGetter;
        internal Action<object> ValueSetter;
        internal Func<string> TextGetter;
        public IEditorDataFilter DataFilter { get; set; }
        public object Value { get => ValueGetter?.Invoke(); set => ValueSetter?.Invoke(value); }
        public string CurrentEditText => TextGetter?.Invoke() ?? Convert.ToString(Value);
        public virtual bool SupportsSelectableText => true;

        /// <summary>Runs the data filter, if any, over a value on its way in one direction.</summary>
        internal object Filter(ConversionDirection direction, object value)
        {
            if (DataFilter == null) return value;
            var args = new EditorDataFilterConvertArgs(this, direction, value);
            var result = DataFilter.Convert(args);
            return args.Handled ? result : value;
        }
    }

    public class EditorWithText : EmbeddableEditorBase
    {
        public EditorWithText() { }
    }

    /// <summary>Item of a value list: a data value shown as a text.</summary>
    public class ValueListItem : SubObjectBase
    {
        public ValueListItem() { }
        public ValueListItem(object dataValue) { DataValue = dataValue; }
        public ValueListItem(object dataValue, string displayText) { DataValue = dataValue; DisplayText = displayText; }
        CheckState checkState;
        public object DataValue { get; set; }
        string displayText;
        public string DisplayText { get => displayText ?? Convert.ToString(DataValue); set => displayText = value; }
        public Appearance Appearance { get; set; } = new Appearance();
        internal ValueList Owner;
        public CheckState CheckState
        {
            get => checkState;
            set { if (checkState == value) return; checkState = value; Owner?.OnCheckStateChanged(this); }
        }
        public override string ToString() { return DisplayText; }
    }

    public class ValueListItemsCollection : KeyedSubObjectsCollectionBase<ValueListItem>
    {
        readonly ValueList owner;
        internal ValueListItemsCollection(ValueList owner) { this.owner = owner; }
        protected override string KeyOf(ValueListItem item) { return item.DisplayText; }
        public override ValueListItem Add(ValueListItem item) { item.Owner = owner; return base.Add(item); }
        public ValueListItem Add(object dataValue) { var item = dataValue as ValueListItem ?? new ValueListItem(dataValue); item.Owner = owner; return base.Add(item); }
        public ValueListItem Add(object dataValue, string displayText) { return base.Add(new ValueListItem(dataValue, displayText) { Owner = owner }); }
        public ValueListItem Insert(int index, object dataValue, string displayText)
        {
            var item = new ValueListItem(dataValue, displayText) { Owner = owner };
            Insert(index, item);
            return item;
        }
    }

    public class ValueListChangedEventArgs : EventArgs { }
    public delegate void ValueListChangedEventHandler(object sender, ValueListChangedEventArgs e);

    /// <summary>List of data values with their display texts, shared by combo editors, grid columns and tools.</summary>
    public class ValueList : KeyedSubObjectBase, ICloneable
    {
        public ValueList() { ValueListItems = new ValueListItemsCollection(this); ValueListItems.Changed += (s, e) => ListChanged?.Invoke(this, new ValueListChangedEventArgs()); }
        public ValueListItemsCollection ValueListItems { get; }
        public ValueListDisplayStyle DisplayStyle { get; set; }
        /// <summary>
        /// SortStyle is only stored in this stub and the items keep the order they were added in,
        /// whereas Infragistics sorts the value list's items by this setting.
        /// </summary>
        public ValueListSortStyle SortStyle { get; set; }
        public int SelectedIndex { get; set; } = -1;
        public int ItemCount => ValueListItems.Count;
        public event ValueListChangedEventHandler ListChanged;
        internal event EventHandler<ValueListItem> CheckStateChanged;
        internal void OnCheckStateChanged(ValueListItem item) { CheckStateChanged?.Invoke(this, item); }

        /// <summary>The data value of the item whose display text is given (or null).</summary>
        public object GetValue(string text, ref int index)
        {
            index = ValueListItems.IndexOf(text);
            return index < 0 ? null : ValueListItems[index].DataValue;
        }
        public object GetValue(int index) { return index >= 0 && index < ItemCount ? ValueListItems[index].DataValue : null; }
        public string GetText(object dataValue)
        {
            foreach (var i in ValueListItems) if (Equals(i.DataValue, dataValue)) return i.DisplayText;
            return null;
        }
        public void SetCheckState(CheckState state) { foreach (var i in ValueListItems) i.CheckState = state; }
        public ValueList Clone()
        {
            var c = new ValueList { Key = Key, DisplayStyle = DisplayStyle, SortStyle = SortStyle };
            foreach (var i in ValueListItems) c.ValueListItems.Add(new ValueListItem(i.DataValue, i.DisplayText) { Tag = i.Tag, CheckState = i.CheckState });
            return c;
        }
        object ICloneable.Clone() { return Clone(); }
    }

    public class EditorCheckedListSettings
    {
        public class CheckStateChangedEventArgs : EventArgs
        {
            public CheckStateChangedEventArgs(object item) { Item = item; }
            public object Item { get; }
        }
        public delegate void CheckStateChangedHandler(object sender, CheckStateChangedEventArgs e);
    }

    public interface ICheckedItemList
    {
        event EditorCheckedListSettings.CheckStateChangedHandler CheckStateChanged;
    }

    /// <summary>A tool tip shown over a control at the mouse position.</summary>
    public class ToolTip : IDisposable
    {
        readonly Control owner;
        readonly System.Windows.Forms.ToolTip tip = new System.Windows.Forms.ToolTip();
        public ToolTip(Control owner) { this.owner = owner; }
        public Image CustomToolTipImage { get; set; }
        public ToolTipImage ToolTipImage { get; set; }
        public string ToolTipText { get; set; }
        public string ToolTipTitle { get; set; }
        public int AutoPopDelay { get => tip.AutoPopDelay; set => tip.AutoPopDelay = value; }
        public int InitialDelay { get => tip.InitialDelay; set => tip.InitialDelay = value; }
        public bool IsVisible { get; private set; }
        /// <summary>
        /// Show in this stub draws neither ToolTipImage nor CustomToolTipImage, only the title and
        /// the text, whereas Infragistics shows the chosen icon or custom image in the tip.
        /// </summary>
        public void Show()
        {
            var p = owner.PointToClient(Control.MousePosition);
            tip.ToolTipTitle = ToolTipTitle ?? "";
            tip.Show(string.IsNullOrEmpty(ToolTipText) ? " " : ToolTipText, owner, p.X + 16, p.Y + 16);
            IsVisible = true;
        }
        public void Hide() { tip.Hide(owner); IsVisible = false; }
        public void Dispose() { tip.Dispose(); }
    }
}
