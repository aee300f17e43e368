// Stand-in for Infragistics UltraWinEditors (text, combo, check, numeric, date editors and their buttons): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum MaskMode { Raw, IncludeLiterals, IncludePromptChars, IncludeBoth }
    public enum MaskedEditTabNavigation { NextSection, NextControl }
}

namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType { Integer, Double, Decimal }

    public class EditorButtonEventArgs : EventArgs
    {
        public EditorButtonEventArgs(EditorButtonBase button, object context) { Button = button; Context = context; }
        public EditorButtonBase Button { get; }
        public object Context { get; }
    }
    public delegate void EditorButtonEventHandler(object sender, EditorButtonEventArgs e);
    public class BeforeEditorButtonDropDownEventArgs : CancelEventArgs
    {
        public BeforeEditorButtonDropDownEventArgs(EditorButtonBase button, object context) { Button = button; Context = context; }
        public EditorButtonBase Button { get; }
        public object Context { get; }
    }
    public delegate void BeforeEditorButtonDropDownEventHandler(object sender, BeforeEditorButtonDropDownEventArgs e);
    public class SpinButtonClickEventArgs : EventArgs
    {
        public SpinButtonClickEventArgs(SpinButtonItem buttonType) { ButtonType = buttonType; }
        public SpinButtonItem ButtonType { get; }
    }
    public delegate void SpinButtonClickEventHandler(object sender, SpinButtonClickEventArgs e);

    /// <summary>A button beside an editor's text; shown as a small WinForms button.</summary>
    public abstract class EditorButtonBase : KeyedSubObjectBase
    {
        bool visible = true;
        internal EditorControlBase Owner;
        internal Control Ui;
        protected EditorButtonBase(string key) { Key = key; }
        /// <summary>
        /// The button's Appearance is only stored and the button is a plain WinForms Button, unlike
        /// Infragistics, where the appearance styles it.
        /// </summary>
        public Appearance Appearance { get; set; } = new Appearance();
        public EmbeddableEditorBase Editor => Owner?.Editor;
        public bool Visible { get => visible; set { visible = value; if (Ui != null) Ui.Visible = value; } }
        public int Width { get; set; } = 20;
        internal virtual Control CreateUi()
        {
            var b = new Button { Dock = DockStyle.Right, Width = Width, Text = ButtonText, TabStop = false, FlatStyle = FlatStyle.System };
            b.Click += (s, e) => Owner?.OnButtonClick(this);
            return b;
        }
        internal virtual string ButtonText => "...";
    }

    public class EditorButton : EditorButtonBase
    {
        string text;
        public EditorButton() : base(null) { }
        public EditorButton(string key) : base(key) { }
        public string Text { get => text; set { text = value; if (Ui != null) Ui.Text = value; } }
        internal override string ButtonText => string.IsNullOrEmpty(text) ? "..." : text;
        public event EditorButtonEventHandler Click;
        internal void RaiseClick() { Click?.Invoke(this, new EditorButtonEventArgs(this, null)); }
    }

    /// <summary>A button that drops a control down under the editor.</summary>
    public class DropDownEditorButton : EditorButtonBase
    {
        static readonly Dictionary<Control, DropDownEditorButton> byControl = new Dictionary<Control, DropDownEditorButton>();
        Control control;
        ToolStripDropDown drop;
        public DropDownEditorButton() : base(null) { }
        public DropDownEditorButton(string key) : base(key) { }
        internal override string ButtonText => "v";
        public Control Control
        {
            get => control;
            set { if (control != null) byControl.Remove(control); control = value; if (value != null) byControl[value] = this; }
        }
        public static DropDownEditorButton FromControl(Control control) { DropDownEditorButton b; return control != null && byControl.TryGetValue(control, out b) ? b : null; }
        public bool IsDroppedDown => drop != null && drop.Visible;

        public void DropDown()
        {
            if (Owner == null || control == null) return;
            var e = new BeforeEditorButtonDropDownEventArgs(this, null);
            Owner.OnBeforeDropDown(e);
            if (e.Cancel) return;
            drop = new ToolStripDropDown { Padding = Padding.Empty };
            drop.Items.Add(new ToolStripControlHost(control) { Padding = Padding.Empty, AutoSize = false, Size = control.Size });
            drop.Show(Owner, new Point(0, Owner.Height));
        }
        public void CloseUp() { drop?.Close(); }
        internal override Control CreateUi()
        {
            var b = (Button)base.CreateUi();
            b.Click += (s, e) => { if (IsDroppedDown) CloseUp(); else DropDown(); };
            return b;
        }
    }

    /// <summary>Up and down arrows; raise SpinButtonClick with PreviousItem (up) or NextItem (down).</summary>
    public class SpinEditorButton : EditorButtonBase
    {
        public SpinEditorButton() : base(null) { }
        public SpinEditorButton(string key) : base(key) { }
        public event SpinButtonClickEventHandler SpinButtonClick;
        internal void Raise(SpinButtonItem item) { SpinButtonClick?.Invoke(this, new SpinButtonClickEventArgs(item)); }
        internal override Control CreateUi()
        {
            var p = new Panel { Dock = DockStyle.Right, Width = 16 };
            var up = new Button { Text = "\u25B2", Dock = DockStyle.Top, Height = 10, TabStop = false, Font = new Font(FontFamily.GenericSansSerif, 5) };
            var down = new Button { Text = "\u25BC", Dock = DockStyle.Fill, TabStop = false, Font = new Font(FontFamily.GenericSansSerif, 5) };
            up.Click += (s, e) => Raise(SpinButtonItem.PreviousItem);
            down.Click += (s, e) => Raise(SpinButtonItem.NextItem);
            p.Controls.Add(down); p.Controls.Add(up);
            return p;
        }
    }

    public class EditorButtonsCollection : KeyedSubObjectsCollectionBase<EditorButtonBase>
    {
        readonly EditorControlBase owner;
        internal EditorButtonsCollection(EditorControlBase owner) { this.owner = owner; }
        public override EditorButtonBase Add(EditorButtonBase button) { base.Add(button); owner.AttachButton(button); return button; }
        public override void Remove(EditorButtonBase button) { base.Remove(button); if (button.Ui != null) owner.Controls.Remove(button.Ui); }
    }

    /// <summary>What every editor control shares: the inner WinForms control, the buttons at the right, edit-mode events and the plain look settings.</summary>
    public abstract class EditorControlBase : Control, ISupportInitialize
    {
        protected readonly Control Inner;
        internal readonly EmbeddableEditorBase EditorCore;
        protected EditorControlBase(Control inner)
        {
            Inner = inner;
            inner.Dock = DockStyle.Fill;
            Controls.Add(inner);
            Size = new Size(100, inner.PreferredSize.Height);
            ButtonsRight = new EditorButtonsCollection(this);
            EditorCore = new EditorWithText { ValueGetter = () => EditorValue, ValueSetter = v => EditorValue = v, TextGetter = () => Text };
            Wire(inner);
        }
        /// <summary>The editor's key, mouse and edit-mode events, raised for a control of the editor.</summary>
        protected void Wire(Control inner)
        {
            inner.KeyDown += (s, e) => OnKeyDown(e);
            inner.KeyUp += (s, e) => OnKeyUp(e);
            inner.KeyPress += (s, e) => OnKeyPress(e);
            inner.MouseClick += (s, e) => OnMouseClick(e);
            inner.MouseDown += (s, e) => OnMouseDown(e);
            inner.MouseUp += (s, e) => OnMouseUp(e);
            inner.Click += (s, e) => OnClick(e);
            inner.DoubleClick += (s, e) => OnDoubleClick(e);
            inner.Enter += (s, e) =>
            {
                var c = new CancelEventArgs();
                BeforeEnterEditMode?.Invoke(this, c);
                if (!c.Cancel) AfterEnterEditMode?.Invoke(this, EventArgs.Empty);
            };
            inner.Leave += (s, e) => AfterExitEditMode?.Invoke(this, EventArgs.Empty);
        }
        protected abstract object EditorValue { get; set; }
        public EmbeddableEditorBase Editor => EditorCore;
        public EditorButtonsCollection ButtonsRight { get; }
        /// <summary>
        /// Appearance, NullTextAppearance, Appearances, BorderStyle, StyleSetName, the theme and
        /// flat-mode flags and UseAppStyling are only stored and don't change how the editor is
        /// drawn, unlike Infragistics, where they set colours, fonts, borders and styling.
        /// </summary>
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance NullTextAppearance { get; set; } = new Appearance();
        public AppearancesCollection Appearances { get; } = new AppearancesCollection();
        public UIElementBorderStyle BorderStyle { get; set; }
        public string StyleSetName { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public bool UseAppStyling { get; set; } = true;
        /// <summary>
        /// AlwaysInEditMode is only stored, unlike Infragistics, where it keeps the editor in edit
        /// mode even without focus.
        /// </summary>
        public bool AlwaysInEditMode { get; set; }
        public void ResetBorderStyle() { BorderStyle = UIElementBorderStyle.Default; }
        public void ResetAppearance() { Appearance = new Appearance(); }
        public bool IsInEditMode => Inner.ContainsFocus;

        public event EventHandler ValueChanged;
        public event EditorButtonEventHandler EditorButtonClick;
        public event BeforeEditorButtonDropDownEventHandler BeforeEditorButtonDropDown;
        public event CancelEventHandler BeforeEnterEditMode;
        public event EventHandler AfterEnterEditMode;
        public event EventHandler AfterExitEditMode;
        protected void OnValueChanged() { ValueChanged?.Invoke(this, EventArgs.Empty); }

        internal void AttachButton(EditorButtonBase b)
        {
            b.Owner = this;
            b.Ui = b.CreateUi();
            b.Ui.Visible = b.Visible;
            Controls.Add(b.Ui);
            Inner.BringToFront();
        }
        internal void OnButtonClick(EditorButtonBase b, object context = null)
        {
            if (b is DropDownEditorButton || b is SpinEditorButton) return;
            (b as EditorButton)?.RaiseClick();
            EditorButtonClick?.Invoke(this, new EditorButtonEventArgs(b, context));
        }
        internal void OnBeforeDropDown(BeforeEditorButtonDropDownEventArgs e) { BeforeEditorButtonDropDown?.Invoke(this, e); }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); Inner.Enabled = Enabled; }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); FocusTarget.Focus(); }
        protected virtual Control FocusTarget => Inner;
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); Inner.Font = Font; }
        protected override void OnBackColorChanged(EventArgs e) { base.OnBackColorChanged(e); Inner.BackColor = BackColor; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>Base of the editors that show their value as editable text in a TextBox.</summary>
    public abstract class TextEditorControlBase : EditorControlBase
    {
        protected readonly EmbeddableTextBox Box;
        protected TextEditorControlBase() : this(new EmbeddableTextBox { BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle }) { }
        TextEditorControlBase(EmbeddableTextBox box) : base(box)
        {
            Box = box;
            box.TextChanged += (s, e) => { OnTextChanged(e); OnValueChanged(); };
        }
        /// <summary>An editor over another control (the combo editor, a text editor in Infragistics too): Box stays null.</summary>
        protected TextEditorControlBase(Control inner) : base(inner) { }
        public override string Text { get => Box.Text; set => Box.Text = value ?? ""; }
        public virtual object Value { get => Text; set => Text = value == null || value is DBNull ? "" : Convert.ToString(value); }
        protected override object EditorValue { get => Text; set => Text = Convert.ToString(value); }
        public virtual int TextLength => Box.TextLength;
        public virtual int SelectionStart { get => Box.SelectionStart; set => Box.SelectionStart = value; }
        public virtual int SelectionLength { get => Box.SelectionLength; set => Box.SelectionLength = value; }
        public string SelectedText { get => Box.SelectedText; set => Box.SelectedText = value; }
        public virtual void SelectAll() { Box.SelectAll(); }
        public bool ReadOnly { get => Box.ReadOnly; set => Box.ReadOnly = value; }
        public int MaxLength { get => Box.MaxLength; set => Box.MaxLength = value; }
    }

    public class UltraTextEditor : TextEditorControlBase
    {
        // The null text shows greyed in the empty box while it has no focus (the add-recipient dialog's name boxes say so only by it).
        readonly Label nullTextLabel = new Label { ForeColor = SystemColors.GrayText, Visible = false };
        string nullText;
        public UltraTextEditor()
        {
            nullTextLabel.SetBounds(1, 1, Box.ClientSize.Width - 2, Box.ClientSize.Height - 2);
            nullTextLabel.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            Box.Controls.Add(nullTextLabel);
            nullTextLabel.MouseDown += (s, e) => Box.Focus();
            EventHandler show = (s, e) => ShowNullText();
            Box.TextChanged += show; Box.GotFocus += show; Box.LostFocus += show; Box.BackColorChanged += show;
        }
        void ShowNullText()
        {
            nullTextLabel.BackColor = Box.BackColor;
            nullTextLabel.Visible = !string.IsNullOrEmpty(nullText) && Box.TextLength == 0 && !Box.Focused;
        }
        public string NullText { get => nullText; set { nullText = nullTextLabel.Text = value; ShowNullText(); } }
        public bool Multiline { get => Box.Multiline; set { Box.Multiline = value; Box.ScrollBars = value ? ScrollBars.Vertical : ScrollBars.None; } }
        public char PasswordChar { get => Box.PasswordChar; set => Box.PasswordChar = value; }
        public bool ShowOverflowIndicator { get; set; }
        public bool Nullable { get; set; } = true;
        public override object Value { get => Nullable && Text.Length == 0 ? null : Text; set => base.Value = value; }
        public CharacterCasing CharacterCasing { get => Box.CharacterCasing; set => Box.CharacterCasing = value; }
        public void Clear() { Box.Clear(); }
    }

    public class CheckedListSettings
    {
        /// <summary>
        /// CheckBoxStyle, ItemCheckArea and CheckBoxAlignment are only stored, and the drop-down
        /// list shows no check boxes, so picking an item toggles its check. Infragistics draws a
        /// check box beside each item.
        /// </summary>
        public CheckStyle CheckBoxStyle { get; set; }
        public EditorWithComboValueSource EditorValueSource { get; set; }
        public ItemCheckArea ItemCheckArea { get; set; }
        public string ListSeparator { get; set; } = ", ";
        public ContentAlignment CheckBoxAlignment { get; set; }
    }

    public class CheckedValueListItemsCollection : IEnumerable<ValueListItem>
    {
        readonly ValueList list;
        internal CheckedValueListItemsCollection(ValueList list) { this.list = list; }
        IEnumerable<ValueListItem> Items => list.ValueListItems.Where(i => i.CheckState == CheckState.Checked);
        public int Count => Items.Count();
        public ValueListItem this[int index] => Items.ElementAt(index);
        public IEnumerator<ValueListItem> GetEnumerator() { return Items.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>A combo box over a value list: Value is the chosen item's data value; in checked-list mode, picking an item checks it and Value is the list of checked values.</summary>
    public class UltraComboEditor : TextEditorControlBase
    {
        readonly ComboBox combo;
        ValueList valueList;
        bool syncing;
        object dataSource;
        object freeValue; // a set value that is in no item: kept while the text still shows it

        public UltraComboEditor() : this(new ComboBox { DropDownStyle = ComboBoxStyle.DropDown }) { }
        UltraComboEditor(ComboBox combo) : base(combo)
        {
            this.combo = combo;
            ValueList = new ValueList();
            combo.SelectedIndexChanged += Combo_SelectedIndexChanged;
            combo.TextChanged += (s, e) => { if (syncing) return; OnTextChanged(e); if (combo.SelectedIndex < 0 && !CheckedMode) OnValueChanged(); };
            // As in Infragistics, text is typed into an EmbeddableTextBox of the editor (over the combo's text area), so the
            // focused control leads back to its editor; the combo keeps the items, the selection and the drop-down.
            Controls.Add(edit); edit.BringToFront(); Wire(edit); combo.TabStop = false;
            edit.TextChanged += (s, e) => { if (typing || combo.Text == edit.Text) return; typing = true; try { syncing = true; combo.SelectedIndex = -1; syncing = false; combo.Text = edit.Text; } finally { typing = syncing = false; } };
            EventHandler show = (s, e) => { if (!typing && edit.Text != combo.Text) edit.Text = combo.Text; };
            combo.TextChanged += show; combo.SelectedIndexChanged += show; // Mono's combo raises no TextChanged when an item is selected from code over typed text
            combo.DropDownClosed += (s, e) => { if (Typed && combo.Focused) edit.Focus(); };
            edit.KeyDown += (s, e) =>
            {
                if (e.Handled) return;
                if (e.KeyCode == Keys.F4 || e.Alt && e.KeyCode == Keys.Down) { combo.Focus(); DropDown(); } // the open list takes the keys (Enter, Escape) in the combo
                else if (e.KeyCode == Keys.Down && combo.SelectedIndex + 1 < combo.Items.Count) combo.SelectedIndex++;
                else if (e.KeyCode == Keys.Up && combo.SelectedIndex > 0) combo.SelectedIndex--;
                else return;
                e.Handled = true;
            };
        }
        readonly EmbeddableTextBox edit = new EmbeddableTextBox { BorderStyle = System.Windows.Forms.BorderStyle.None };
        bool typing;
        bool Typed => combo.DropDownStyle != ComboBoxStyle.DropDownList;
        protected override Control FocusTarget => Typed ? edit : combo;
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); if (combo != null) edit.SetBounds(combo.Left + 3, combo.Top + 3, Math.Max(0, combo.Width - SystemInformation.VerticalScrollBarWidth - 6), Math.Max(0, combo.Height - 6)); }
        public CheckedListSettings CheckedListSettings { get; } = new CheckedListSettings();
        bool CheckedMode => CheckedListSettings.EditorValueSource == EditorWithComboValueSource.CheckedItems;
        public ValueList ValueList
        {
            get => valueList;
            set
            {
                if (valueList != null) { valueList.ListChanged -= OnListChanged; valueList.CheckStateChanged -= OnCheckStateChanged; }
                valueList = value ?? new ValueList();
                valueList.ListChanged += OnListChanged;
                valueList.CheckStateChanged += OnCheckStateChanged;
                FillItems();
            }
        }
        public ValueListItemsCollection Items => valueList.ValueListItems;
        public CheckedValueListItemsCollection CheckedItems => new CheckedValueListItemsCollection(valueList);
        public Infragistics.Win.DropDownStyle DropDownStyle
        {
            get => combo.DropDownStyle == ComboBoxStyle.DropDownList ? Infragistics.Win.DropDownStyle.DropDownList : Infragistics.Win.DropDownStyle.DropDown;
            set { combo.DropDownStyle = value == Infragistics.Win.DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; edit.Visible = value != Infragistics.Win.DropDownStyle.DropDownList; combo.TabStop = !Typed; }
        }
        /// <summary>
        /// NullText is only stored, so an empty combo shows blank text here, unlike Infragistics,
        /// which shows the null text while there is no value.
        /// </summary>
        public string NullText { get; set; }
        public bool Nullable { get; set; } = true;
        /// <summary>
        /// LimitToList is only stored, so typed text that matches no item stays as the value,
        /// unlike Infragistics, which rejects such text when the editor is left.
        /// </summary>
        public bool LimitToList { get; set; }
        public Infragistics.Win.AutoCompleteMode AutoCompleteMode
        {
            get => (Infragistics.Win.AutoCompleteMode)Enum.Parse(typeof(Infragistics.Win.AutoCompleteMode), combo.AutoCompleteMode.ToString());
            set { System.Windows.Forms.AutoCompleteMode m; combo.AutoCompleteMode = Enum.TryParse(value.ToString(), out m) ? m : System.Windows.Forms.AutoCompleteMode.None; if (m != System.Windows.Forms.AutoCompleteMode.None) combo.AutoCompleteSource = AutoCompleteSource.ListItems; }
        }
        /// <summary>
        /// DropDownButtonDisplayStyle is only stored, and the combo's own drop-down arrow always
        /// shows.
        /// </summary>
        public ButtonDisplayStyle DropDownButtonDisplayStyle { get; set; }
        public int DropDownListWidth { get => combo.DropDownWidth; set { if (value > 0) combo.DropDownWidth = value; } }
        public int MaxDropDownItems { get => combo.MaxDropDownItems; set => combo.MaxDropDownItems = Math.Max(1, Math.Min(100, value)); }
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        /// <summary>Fills the value list from a list: ValueMember gives each item's data value, DisplayMember its text.</summary>
        public object DataSource
        {
            get => dataSource;
            set
            {
                // Items are copied once when DataSource is set, so later changes to the list, or
                // DisplayMember or ValueMember set afterwards, change nothing here, unlike
                // Infragistics, which stays bound to the list.
                dataSource = value;
                valueList.ValueListItems.Clear();
                var list = value == null ? null : ListBindingHelper.GetList(value) as IEnumerable;
                if (list == null) return;
                foreach (var item in list)
                {
                    var props = TypeDescriptor.GetProperties(item);
                    object v = string.IsNullOrEmpty(ValueMember) ? item : props.Find(ValueMember, true)?.GetValue(item);
                    string t = string.IsNullOrEmpty(DisplayMember) ? Convert.ToString(item) : Convert.ToString(props.Find(DisplayMember, true)?.GetValue(item));
                    valueList.ValueListItems.Add(v, t);
                }
            }
        }
        public int SelectedIndex { get => combo.SelectedIndex; set => combo.SelectedIndex = value; }
        public ValueListItem SelectedItem { get => combo.SelectedItem as ValueListItem; set => combo.SelectedItem = value; }
        /// <summary>As in Infragistics, a text that is no item's (DropDown style) leaves no item selected: the value is the text.</summary>
        public override string Text { get => combo.Text; set { if (Typed && combo.FindStringExact(value ?? "") < 0) combo.SelectedIndex = -1; combo.Text = value ?? ""; } }
        public bool IsDroppedDown => combo.DroppedDown;
        public void DropDown() { combo.DroppedDown = true; }
        public void CloseUp() { combo.DroppedDown = false; }
        public void Clear() { if (CheckedMode) { Value = null; return; } combo.SelectedIndex = -1; combo.Text = ""; }
        public void SetCheckState(CheckState state) { valueList.SetCheckState(state); }
        public override int TextLength => combo.Text.Length;
        public override int SelectionStart { get => edit.SelectionStart; set => edit.SelectionStart = value; }
        public override int SelectionLength { get => edit.SelectionLength; set => edit.SelectionLength = value; }
        public override void SelectAll() { edit.SelectAll(); }

        public override object Value
        {
            get
            {
                if (CheckedMode) { var l = valueList.ValueListItems.Where(i => i.CheckState == CheckState.Checked).Select(i => i.DataValue).ToList(); return l.Count == 0 ? null : l; }
                var item = combo.SelectedItem as ValueListItem;
                if (item != null) return item.DataValue;
                if (freeValue != null && combo.Text == Convert.ToString(freeValue)) return freeValue;
                return combo.Text == "" ? null : combo.Text;
            }
            set
            {
                if (CheckedMode)
                {
                    var vals = (value as IEnumerable)?.Cast<object>().ToList() ?? new List<object>();
                    syncing = true;
                    try { foreach (var i in valueList.ValueListItems) i.CheckState = vals.Any(v => Equals(v, i.DataValue)) ? CheckState.Checked : CheckState.Unchecked; }
                    finally { syncing = false; }
                    ShowChecked(); OnValueChanged();
                    return;
                }
                var found = valueList.ValueListItems.FirstOrDefault(i => Equals(i.DataValue, value))
                    ?? valueList.ValueListItems.FirstOrDefault(i => value != null && !(value is DBNull) && Equals(Convert.ToString(i.DataValue), Convert.ToString(value)));
                if (found != null) combo.SelectedItem = found;
                else
                {
                    freeValue = value is DBNull ? null : value;
                    combo.SelectedIndex = -1;
                    if (combo.DropDownStyle != ComboBoxStyle.DropDownList) combo.Text = value == null || value is DBNull ? "" : Convert.ToString(value);
                }
            }
        }
        protected override object EditorValue { get => Value; set => Value = value; }

        void OnListChanged(object sender, ValueListChangedEventArgs e) { FillItems(); }
        void FillItems()
        {
            if (combo == null) return;
            var sel = combo.SelectedItem;
            syncing = true;
            try
            {
                combo.Items.Clear();
                foreach (var i in valueList.ValueListItems) combo.Items.Add(i);
                if (sel != null && combo.Items.Contains(sel)) combo.SelectedItem = sel;
            }
            finally { syncing = false; }
            if (CheckedMode) ShowChecked();
        }
        void OnCheckStateChanged(object sender, ValueListItem item) { if (syncing) return; ShowChecked(); OnValueChanged(); }
        void ShowChecked()
        {
            syncing = true;
            try { combo.SelectedIndex = -1; combo.Text = string.Join(CheckedListSettings.ListSeparator, CheckedItems.Select(i => i.DisplayText)); }
            finally { syncing = false; }
        }
        void Combo_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (syncing) return;
            if (CheckedMode)
            {
                var item = combo.SelectedItem as ValueListItem;
                if (item == null) return;
                item.CheckState = item.CheckState == CheckState.Checked ? CheckState.Unchecked : CheckState.Checked;
                BeginInvoke((Action)ShowChecked);
                return;
            }
            OnValueChanged();
        }
    }

    /// <summary>A check box.</summary>
    public class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        public new Appearance Appearance { get; set; } = new Appearance();
        /// <summary>
        /// ButtonStyle, the new Appearance, the theme and flat-mode flags and StyleSetName are only
        /// stored, so the box draws as a plain WinForms CheckBox, unlike Infragistics, where they
        /// style it.
        /// </summary>
        public UIElementButtonStyle ButtonStyle { get; set; }
        public bool UseMnemonics { get => UseMnemonic; set => UseMnemonic = value; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public string StyleSetName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A number box; Value is null when it is empty (Nullable) and of the NumericType otherwise.</summary>
    public class UltraWinEditorMaskedControlBase : EditorControlBase
    {
        protected UltraWinEditorMaskedControlBase(Control inner) : base(inner) { }
        protected override object EditorValue { get => Text; set => Text = Convert.ToString(value); }
        /// <summary>
        /// On this base the selection is only stored and SelectAll does nothing, unlike
        /// Infragistics's masked editors, which select text in the box; UltraNumericEditor
        /// overrides SelectAll.
        /// </summary>
        public virtual int SelectionStart { get; set; }
        public virtual int SelectionLength { get; set; }
        public virtual void SelectAll() { }
        /// <summary>
        /// MaskInput, PromptChar, the mask modes and TabNavigation are only stored, so no input
        /// mask is applied, unlike Infragistics, where the mask limits and formats what can be
        /// typed.
        /// </summary>
        public string MaskInput { get; set; }
        public char PromptChar { get; set; } = '_';
        public MaskMode MaskDisplayMode { get; set; }
        public MaskMode MaskClipMode { get; set; }
        public MaskedEditTabNavigation TabNavigation { get; set; }
        public bool Nullable { get; set; } = true;
    }

    public class UltraNumericEditor : UltraWinEditorMaskedControlBase
    {
        readonly NumericUpDown box;
        NumericType numericType;
        bool isNull, syncing;
        public UltraNumericEditor() : this(new NumericUpDown { Minimum = int.MinValue, Maximum = int.MaxValue }) { }
        UltraNumericEditor(NumericUpDown box) : base(box)
        {
            this.box = box;
            box.ValueChanged += (s, e) => { if (syncing) return; isNull = false; OnValueChanged(); };
            box.TextChanged += (s, e) => { if (box.Text != "") isNull = false; if (syncing) return; if (box.Text == "" && Nullable) { isNull = true; OnValueChanged(); } };
        }
        /// <summary>
        /// Decimal places are fixed here, none for Integer and two otherwise, whereas Infragistics
        /// takes them from MaskInput.
        /// </summary>
        public NumericType NumericType { get => numericType; set { numericType = value; box.DecimalPlaces = value == NumericType.Integer ? 0 : 2; } }
        object Boxed(decimal d) { return numericType == NumericType.Integer ? (object)(int)d : numericType == NumericType.Double ? (object)(double)d : d; }
        public object Value
        {
            get => isNull ? null : Boxed(box.Value);
            set
            {
                syncing = true;
                try
                {
                    if (value == null || value is DBNull || value is string && (string)value == "") { isNull = true; box.Text = ""; }
                    else { isNull = false; box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, Convert.ToDecimal(value))); box.Text = box.Value.ToString("F" + box.DecimalPlaces); }
                }
                finally { syncing = false; }
                OnValueChanged();
            }
        }
        protected override object EditorValue { get => Value; set => Value = value; }
        // Setting a bound raises no ValueChanged (the value is checked when the user leaves the editor).
        public object MinValue { get => Boxed(box.Minimum); set { syncing = true; try { box.Minimum = Convert.ToDecimal(value); } finally { syncing = false; } } }
        public object MaxValue { get => Boxed(box.Maximum); set { syncing = true; try { box.Maximum = Convert.ToDecimal(value); } finally { syncing = false; } } }
        public object SpinIncrement { get => box.Increment; set => box.Increment = Convert.ToDecimal(value); }
        /// <summary>
        /// SpinButtonDisplayStyle and FormatString are only stored, so NumericUpDown always shows
        /// its arrows and formats the number itself. In Infragistics these decide whether spin
        /// buttons show and how the value is displayed.
        /// </summary>
        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
        public string FormatString { get; set; }
        public override string Text { get => box.Text; set => Value = value; }
        public override void SelectAll() { box.Select(0, box.Text.Length); }
    }

    /// <summary>A date box; Value is null when empty (Nullable), DateTime always the picker's date.</summary>
    public class UltraDateTimeEditor : UltraWinEditorMaskedControlBase
    {
        readonly DateTimePicker picker;
        bool isNull, syncing;
        string format;
        public UltraDateTimeEditor() : this(new MinDatePicker { Format = DateTimePickerFormat.Short }) { }
        /// <summary>Mono's picker throws when a key steps a part below MinDate; the editor keeps its value instead.</summary>
        class MinDatePicker : DateTimePicker { protected override void OnKeyDown(KeyEventArgs e) { try { base.OnKeyDown(e); } catch (ArgumentOutOfRangeException) { } } }
        UltraDateTimeEditor(DateTimePicker picker) : base(picker)
        {
            this.picker = picker;
            picker.ValueChanged += (s, e) => { if (syncing) return; if (isNull) { isNull = false; ApplyFormat(); } OnValueChanged(); };
        }
        public DateTime DateTime { get => picker.Value; set { Value = value; } }
        public object Value
        {
            get => isNull ? null : (object)picker.Value;
            set
            {
                syncing = true;
                try
                {
                    isNull = value == null || value is DBNull;
                    if (!isNull) picker.Value = Convert.ToDateTime(value) < picker.MinDate ? picker.MinDate : Convert.ToDateTime(value);
                    ApplyFormat();
                }
                finally { syncing = false; }
                OnValueChanged();
            }
        }
        protected override object EditorValue { get => Value; set => Value = value; }
        /// <summary>
        /// NullText is only stored, so an empty date shows as a blank field here, unlike
        /// Infragistics, which shows the null text.
        /// </summary>
        public string NullText { get; set; }
        public DateTime MinDate { get => picker.MinDate; set => picker.MinDate = value; }
        public string FormatString { get => format; set { format = value; ApplyFormat(); } }
        void ApplyFormat()
        {
            if (isNull) { picker.Format = DateTimePickerFormat.Custom; picker.CustomFormat = " "; }
            else if (!string.IsNullOrEmpty(format)) { picker.Format = DateTimePickerFormat.Custom; picker.CustomFormat = format; }
            else picker.Format = DateTimePickerFormat.Short;
        }
        public override string Text { get => isNull ? "" : picker.Text; set { DateTime d; Value = DateTime.TryParse(value, out d) ? (object)d : null; } }
        public void DropDown() { picker.Focus(); SendKeys.Send("%{DOWN}"); }
    }

    /// <summary>Option buttons, one per value list item; Value is the checked item's data value.</summary>
    public class UltraOptionSet : Control, ISupportInitialize
    {
        readonly FlowLayoutPanel panel = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, AutoScroll = true };
        readonly ValueList list = new ValueList();
        int checkedIndex = -1;
        bool syncing;
        public UltraOptionSet()
        {
            Controls.Add(panel);
            list.ListChanged += (s, e) => Fill();
        }
        public ValueListItemsCollection Items => list.ValueListItems;
        /// <summary>
        /// BorderStyle, ItemSpacingHorizontal and the flat-mode and theme flags are only stored.
        /// ItemSpacingVertical takes effect only when the buttons are rebuilt after a list change,
        /// whereas Infragistics applies these settings to how the option set is drawn and laid out.
        /// </summary>
        public UIElementBorderStyle BorderStyle { get; set; }
        public int ItemSpacingVertical { get; set; }
        public int ItemSpacingHorizontal { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public event EventHandler ValueChanged;
        public int CheckedIndex
        {
            get => checkedIndex;
            set
            {
                if (checkedIndex == value) return;
                checkedIndex = value;
                syncing = true;
                try { for (int i = 0; i < panel.Controls.Count; i++) ((RadioButton)panel.Controls[i]).Checked = i == value; }
                finally { syncing = false; }
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public ValueListItem CheckedItem { get => checkedIndex >= 0 && checkedIndex < Items.Count ? Items[checkedIndex] : null; set => CheckedIndex = value == null ? -1 : Items.IndexOf(value); }
        public object Value
        {
            get => CheckedItem?.DataValue;
            set { int i = -1; for (int k = 0; k < Items.Count; k++) if (Equals(Items[k].DataValue, value)) { i = k; break; } CheckedIndex = i; }
        }
        void Fill()
        {
            panel.Controls.Clear();
            for (int i = 0; i < Items.Count; i++)
            {
                int index = i;
                var rb = new RadioButton { Text = Items[i].DisplayText, AutoSize = true, Checked = i == checkedIndex, Margin = new Padding(3, ItemSpacingVertical, 3, 0) };
                rb.CheckedChanged += (s, e) => { if (!syncing && rb.Checked) CheckedIndex = index; };
                panel.Controls.Add(rb);
            }
        }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); panel.Enabled = Enabled; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A picture box.</summary>
    public class UltraPictureBox : Control
    {
        readonly PictureBox box = new PictureBox { Dock = DockStyle.Fill, SizeMode = PictureBoxSizeMode.Zoom };
        public UltraPictureBox() { Controls.Add(box); box.Click += (s, e) => OnClick(e); box.DoubleClick += (s, e) => OnDoubleClick(e); box.MouseUp += (s, e) => OnMouseUp(e); }
        public object Image { get => box.Image; set => box.Image = value as Image; }
        public Color BorderShadowColor { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        /// <summary>
        /// ScaleImage, BorderShadowColor, Appearance and BorderStyle are only stored, and the image
        /// is always zoomed to fit, unlike Infragistics, where ScaleImage decides whether and when
        /// the image is scaled.
        /// </summary>
        public ScaleImage ScaleImage { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
    }

    /// <summary>Lets a control be the editor of a grid cell.</summary>
    public class UltraControlContainerEditor : Component, ISupportInitialize
    {
        public UltraControlContainerEditor() { }
        public UltraControlContainerEditor(IContainer container) { container?.Add(this); }
        /// <summary>
        /// These controls are only held and nothing uses them here, unlike Infragistics, where this
        /// component lets a grid cell be drawn and edited with them.
        /// </summary>
        public Control ContainingControl { get; set; }
        public Control RenderingControl { get; set; }
        public Control EditingControl { get; set; }
        public string Name { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
