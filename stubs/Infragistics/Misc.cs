// Stand-in for Infragistics Misc, UltraWinStatusBar, UltraWinProgressBar, UltraWinToolTip and UltraMessageBox: written from this project's callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinToolbars;

namespace Infragistics.Win.Misc
{
    public enum SplitButtonDisplayStyle { Default, DropDownButtonOnly, Normal }
    public enum GroupBoxCaptionAlignment { Default, Near, Center, Far, MiddleLeft }
    public enum GroupBoxViewStyle { Default, Office2003, Office2007, XP, VisualStudio2005, Rectangular }
    public enum ValidationTrigger { Default, Explicit, Programmatic, LostFocus, ControlValidating, PropertyChanged }
    public enum EmptyValueCriteria { Default, NullOnly, NullOrDBNull, NullOrEmptyString, NullString, TrimWhitespace, WhenTrimmedTextIsEmpty }
    [Flags] public enum NotificationAction { Default = 0, None = 1, MessageBox = 2, ErrorIcon = 4, NotificationBox = 8, DisplayImmediate = 16, Beep = 32 }
    public enum ValidationStatus { Valid, EmptyValue, ConditionFailed, UserDefinedError }

    /// <summary>A button; its Appearance's image and colours are shown.</summary>
    public class UltraButton : Button
    {
        Appearance appearance = new Appearance();
        public Appearance Appearance { get => appearance; set { appearance = value ?? new Appearance(); UltraLabel.ApplyTo(this, appearance); } }
        /// <summary>
        /// The hot-track and pressed appearances are only stored and never shown in this stub,
        /// unlike Infragistics, which applies them while the mouse is over the button or presses
        /// it.
        /// </summary>
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
        public Appearance PressedAppearance { get; set; } = new Appearance();
        public string StyleSetName { get; set; }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public Size ImageSize { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseHotTracking { get; set; }
        public bool AcceptsFocus { get => GetStyle(ControlStyles.Selectable); set => SetStyle(ControlStyles.Selectable, value); }
        public bool UseAppStyling { get; set; } = true;
    }

    /// <summary>A label; its Appearance's colours, image and alignment are shown.</summary>
    public class UltraLabel : Label
    {
        Appearance appearance = new Appearance();
        public Appearance Appearance { get => appearance; set { appearance = value ?? new Appearance(); ApplyTo(this, appearance); } }
        public Color BackColorInternal { get => BackColor; set => BackColor = value; }
        public Size ImageSize { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public UIElementBorderStyle BorderStyleOuter { get; set; }
        public UIElementBorderStyle BorderStyleInner { get; set; }

        internal static void ApplyTo(Control c, Appearance a)
        {
            if (!a.ForeColor.IsEmpty) c.ForeColor = a.ForeColor;
            if (!a.BackColor.IsEmpty) c.BackColor = a.BackColor;
            var img = a.Image as Image;
            var label = c as Label; var button = c as ButtonBase;
            if (img != null) { if (label != null) label.Image = img; if (button != null) button.Image = img; }
            if (a.TextHAlign != HAlign.Default || a.TextVAlign != VAlign.Default)
            {
                int h = a.TextHAlign == HAlign.Center ? 1 : a.TextHAlign == HAlign.Right ? 2 : 0;
                int v = a.TextVAlign == VAlign.Middle ? 1 : a.TextVAlign == VAlign.Bottom ? 2 : 0;
                var align = (ContentAlignment)(1 << (v * 4 + h));
                if (label != null) label.TextAlign = align; if (button != null) button.TextAlign = align;
            }
        }
    }

    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        public string StyleSetName { get; set; }
        public GroupBoxCaptionAlignment CaptionAlignment { get; set; }
        public GroupBoxViewStyle ViewStyle { get; set; }
        /// <summary>
        /// These three appearances are only stored and never applied to the box here, unlike
        /// Infragistics, which paints the group box, its content area and its header with them.
        /// </summary>
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance ContentAreaAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class UltraPanelClientArea : Panel { }

    /// <summary>A panel whose children live in its ClientArea.</summary>
    public class UltraPanel : Panel
    {
        public UltraPanel() { ClientArea = new UltraPanelClientArea { Dock = DockStyle.Fill, Size = ClientSize }; Controls.Add(ClientArea); }
        public UltraPanelClientArea ClientArea { get; }
        // The client area follows the panel's size at once, also while layout is suspended, so the
        // anchors of its children are measured against the size the designer gave the panel.
        // Not while the panel is autoscaled: the client area is scaled with it (its layout suspended),
        // else Mono lays its anchored children out against a passing size and loses their anchors.
        protected override void OnResize(EventArgs e) { if (!scaling && ClientArea != null && ClientArea.Dock == DockStyle.Fill) ClientArea.Size = ClientSize; base.OnResize(e); }
        bool scaling;
        protected override void ScaleControl(SizeF factor, BoundsSpecified specified) { scaling = true; try { base.ScaleControl(factor, specified); } finally { scaling = false; } }
        public Appearance Appearance { get; set; } = new Appearance();
        public override bool AutoScroll { get => ClientArea?.AutoScroll ?? false; set { if (ClientArea != null) ClientArea.AutoScroll = value; } }
    }

    public class UltraExpandableGroupBoxPanel : Panel { }

    /// <summary>A splitter that can collapse the control it sizes.</summary>
    public class UltraSplitter : Splitter
    {
        bool collapsed;
        public int RestoreExtent { get; set; }
        Control Target => Parent?.Controls.Cast<Control>().SkipWhile(c => c != this).Skip(1).FirstOrDefault(c => c.Dock == Dock);
        public bool Collapsed
        {
            get => collapsed;
            set { collapsed = value; var t = Target; if (t != null) t.Visible = !value; }
        }
        protected override void OnMouseDown(MouseEventArgs e) { if (collapsed) Collapsed = false; else base.OnMouseDown(e); }
    }

    /// <summary>A button whose click (or arrow) drops down a popup menu tool, a popup container or a control.</summary>
    public class UltraDropDownButton : Button
    {
        public object PopupItem { get; set; }
        public string PopupItemKey { get; set; }
        public object PopupItemProvider { get; set; }
        public SplitButtonDisplayStyle Style { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Size ImageSize { get; set; }
        public event CancelEventHandler DroppingDown;

        public void DropDown()
        {
            var e = new CancelEventArgs();
            DroppingDown?.Invoke(this, e);
            if (e.Cancel) return;
            var item = PopupItem ?? ((PopupItemProvider as UltraToolbarsManager)?.Tools.Exists(PopupItemKey) == true ? ((UltraToolbarsManager)PopupItemProvider).Tools[PopupItemKey] : null);
            var where = PointToScreen(new Point(0, Height));
            if (item is PopupToolBase) ((PopupToolBase)item).ShowPopup(where, this);
            else if (item is UltraPopupControlContainer) ((UltraPopupControlContainer)item).Show(this, where);
            else if (item is Control)
            {
                var dd = new ToolStripDropDown();
                dd.Items.Add(new ToolStripControlHost((Control)item) { AutoSize = false, Size = ((Control)item).Size });
                dd.Show(where);
            }
        }
        protected override void OnClick(EventArgs e)
        {
            var p = PointToClient(MousePosition);
            if (Style == SplitButtonDisplayStyle.DropDownButtonOnly || p.X > Width - 16) DropDown();
            else base.OnClick(e);
        }
    }

    /// <summary>Shows a control in a borderless form under its owner until it loses focus or Close is called.</summary>
    public class UltraPopupControlContainer : Component
    {
        Form popup;
        public UltraPopupControlContainer() { }
        public UltraPopupControlContainer(IContainer container) { container?.Add(this); }
        public Control PopupControl { get; set; }
        public bool IsDisplayed => popup != null && popup.Visible;
        public event CancelEventHandler Opening;
        public event EventHandler Opened;
        public event EventHandler Closed;
        public void Show() { Show(null, Cursor.Position); }
        public void Show(Control owner) { Show(owner, owner == null ? Cursor.Position : owner.PointToScreen(new Point(0, owner.Height))); }
        public void Show(Point location) { Show(null, location); }
        public void Show(Control owner, Point location)
        {
            if (PopupControl == null) return;
            var c = new CancelEventArgs();
            Opening?.Invoke(this, c);
            if (c.Cancel) return;
            Close();
            popup = new Form { FormBorderStyle = FormBorderStyle.None, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual, TopMost = true, Location = location, ClientSize = PopupControl.Size };
            PopupControl.Dock = DockStyle.Fill;
            popup.Controls.Add(PopupControl);
            popup.Deactivate += (s, e) => Close();
            popup.Show(owner?.FindForm());
            OnOpened(EventArgs.Empty);
        }
        public void Close()
        {
            if (popup == null) return;
            var p = popup; popup = null;
            p.Controls.Remove(PopupControl);
            p.Close(); p.Dispose();
            OnClosed(EventArgs.Empty);
        }
        protected virtual void OnOpened(EventArgs e) { Opened?.Invoke(this, e); }
        protected virtual void OnClosed(EventArgs e) { Closed?.Invoke(this, e); }
    }

    public class NotificationSettings
    {
        public NotificationAction Action { get; set; }
        public string Text { get; set; }
        public string Caption { get; set; }
    }

    /// <summary>How one control is validated.</summary>
    public class ValidationSettings
    {
        internal ValidationSettings(Control control) { Control = control; }
        public Control Control { get; }
        public bool IsRequired { get; set; }
        public EmptyValueCriteria EmptyValueCriteria { get; set; }
        public ValidationTrigger ValidationTrigger { get; set; }
        public string ValidationPropertyName { get; set; }
        public ICondition Condition { get; set; }
        public NotificationSettings NotificationSettings { get; } = new NotificationSettings();
    }

    public class ValidationResult
    {
        internal ValidationResult(ValidationSettings settings, ValidationStatus status) { ValidationSettings = settings; Status = status; }
        public ValidationSettings ValidationSettings { get; }
        public ValidationStatus Status { get; }
    }

    public class Validation
    {
        public bool IsValid => Errors.Count == 0;
        public List<ValidationResult> Errors { get; } = new List<ValidationResult>();
    }

    public class ValidatingEventArgs : EventArgs
    {
        internal ValidatingEventArgs(ValidationSettings settings, object value, ValidationStatus status) { ValidationSettings = settings; Value = value; Status = status; IsValid = status == ValidationStatus.Valid; }
        public ValidationSettings ValidationSettings { get; }
        public Control Control => ValidationSettings.Control;
        public object Value { get; }
        public ValidationStatus Status { get; }
        public bool IsValid { get; set; }
    }
    public delegate void ValidatingHandler(object sender, ValidatingEventArgs e);
    public class ValidationErrorEventArgs : EventArgs
    {
        internal ValidationErrorEventArgs(Validation validation) { Validation = validation; }
        public Validation Validation { get; }
    }
    public delegate void ValidationErrorHandler(object sender, ValidationErrorEventArgs e);

    /// <summary>Checks the controls it has settings for: required values, conditions, and the Validating handlers' verdict.</summary>
    public class UltraValidator : Component, ISupportInitialize
    {
        readonly Dictionary<Control, ValidationSettings> settings = new Dictionary<Control, ValidationSettings>();
        ErrorProvider errors;
        System.Windows.Forms.ToolTip box;
        public UltraValidator() { }
        public UltraValidator(IContainer container) { container?.Add(this); }
        public Appearance ErrorAppearance { get; set; } = new Appearance();
        public NotificationSettings NotificationSettings { get; } = new NotificationSettings();
        public ValidationTrigger ValidationTrigger { get; set; }
        public event ValidatingHandler Validating;
        public event ValidationErrorHandler ValidationError;

        public ValidationSettings GetValidationSettings(Control control)
        {
            ValidationSettings s;
            if (!settings.TryGetValue(control, out s))
            {
                settings[control] = s = new ValidationSettings(control);
                control.Validating += (o, e) =>
                {
                    var t = s.ValidationTrigger == ValidationTrigger.Default ? ValidationTrigger : s.ValidationTrigger;
                    if (t == ValidationTrigger.ControlValidating || t == ValidationTrigger.LostFocus || t == ValidationTrigger.PropertyChanged)
                        Validate(new[] { s }, true, true);
                };
            }
            return s;
        }

        public Validation Validate() { return Validate(true, true); }
        public Validation Validate(bool validateHiddenControls, bool showNotification) { return Validate(settings.Values.Where(s => validateHiddenControls || s.Control.Visible), showNotification, false); }
        public Validation Validate(Control control) { return Validate(new[] { GetValidationSettings(control) }, true, false); }

        static object ValueOf(ValidationSettings s)
        {
            var c = s.Control;
            var name = s.ValidationPropertyName;
            if (string.IsNullOrEmpty(name)) name = c.GetType().GetProperty("Value") != null && !(c is TextBoxBase) ? "Value" : "Text";
            return c.GetType().GetProperties().FirstOrDefault(p => p.Name == name && p.GetIndexParameters().Length == 0)?.GetValue(c, null);
        }
        static bool IsEmpty(object v, EmptyValueCriteria criteria)
        {
            if (v == null) return true;
            if (criteria == EmptyValueCriteria.NullOnly) return false;
            if (v is DBNull) return true;
            if (criteria == EmptyValueCriteria.NullOrDBNull) return false;
            var s = v as string;
            if (s == null) return false;
            return criteria == EmptyValueCriteria.NullOrEmptyString || criteria == EmptyValueCriteria.NullString ? s.Length == 0 : s.Trim().Length == 0;
        }

        Validation Validate(IEnumerable<ValidationSettings> list, bool showNotification, bool single)
        {
            var result = new Validation();
            errors = errors ?? new ErrorProvider();
            foreach (var s in list.ToList())
            {
                var v = ValueOf(s);
                var status = s.IsRequired && IsEmpty(v, s.EmptyValueCriteria) ? ValidationStatus.EmptyValue
                    : s.Condition != null && !IsEmpty(v, s.EmptyValueCriteria) && !s.Condition.Matches(v, null) ? ValidationStatus.ConditionFailed : ValidationStatus.Valid;
                var e = new ValidatingEventArgs(s, v, status);
                Validating?.Invoke(this, e);
                errors.SetError(s.Control, "");
                if (e.IsValid) continue;
                result.Errors.Add(new ValidationResult(s, status == ValidationStatus.Valid ? ValidationStatus.UserDefinedError : status));
                if (!showNotification) continue;
                var text = s.NotificationSettings.Text ?? NotificationSettings.Text ?? (status == ValidationStatus.EmptyValue ? "A value is required." : "The value is not valid.");
                var action = s.NotificationSettings.Action != NotificationAction.Default ? s.NotificationSettings.Action : NotificationSettings.Action;
                if ((action & NotificationAction.Beep) != 0) System.Media.SystemSounds.Beep.Play();
                if ((action & NotificationAction.MessageBox) != 0) MessageBox.Show(s.Control.FindForm(), text, s.NotificationSettings.Caption ?? NotificationSettings.Caption ?? "Validation");
                else if ((action & NotificationAction.NotificationBox) != 0) (box = box ?? new System.Windows.Forms.ToolTip()).Show(text, s.Control, 0, s.Control.Height, 5000);
                else if (action != NotificationAction.None && action != NotificationAction.Beep) errors.SetError(s.Control, text);
            }
            if (!result.IsValid) ValidationError?.Invoke(this, new ValidationErrorEventArgs(result));
            return result;
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelSizingMode { Default, Adjustable, Automatic, Spring, Fixed }
    // In the order whose numbers the program's designer code uses (5 is its date panel, 12 its time panel).
    public enum PanelStyle { AutoStatusText, Button, CharacterPosition, ControlContainer, CursorPosition, Date, KeyState, Marquee, MDIList, ProgressBar, StateButton, Text, Time, Control = ControlContainer }

    public class ProgressBarInfo
    {
        internal ToolStripProgressBar Bar;
        int min, max = 100, val;
        public int Minimum { get => min; set { min = value; if (Bar != null) Bar.Minimum = value; } }
        public int Maximum { get => max; set { max = value; if (Bar != null) Bar.Maximum = value; } }
        public int Value { get => val; set { val = value; if (Bar != null) Bar.Value = Math.Max(Bar.Minimum, Math.Min(Bar.Maximum, value)); } }
    }

    public class PanelEventArgs : EventArgs
    {
        public PanelEventArgs(UltraStatusPanel panel) { Panel = panel; }
        public UltraStatusPanel Panel { get; }
    }
    public delegate void PanelEventHandler(object sender, PanelEventArgs e);

    /// <summary>A panel of the status bar, shown as a status label, button, progress bar or hosted control.</summary>
    public class UltraStatusPanel : KeyedSubObjectBase
    {
        string text, toolTip; int width = 100; bool visible = true, enabled = true;
        PanelSizingMode sizing; PanelStyle style = PanelStyle.Text; Control control;
        internal UltraStatusBar Bar;
        internal ToolStripItem Item;
        void Changed() { Bar?.Refit(this); }
        public string Text { get => text; set { text = value; if (Item != null && !(Item is ToolStripProgressBar)) Item.Text = value; } }
        public int Width { get => width; set { width = value; Changed(); } }
        public PanelSizingMode SizingMode { get => sizing; set { sizing = value; Changed(); } }
        public PanelStyle Style { get => style; set { style = value; Changed(); } }
        public bool Visible { get => visible; set { visible = value; if (Item != null) Item.Visible = value; } }
        public bool Enabled { get => enabled; set { enabled = value; if (Item != null) Item.Enabled = value; } }
        public string ToolTipText { get => toolTip; set { toolTip = value; if (Item != null) Item.ToolTipText = value; } }
        public Control Control { get => control; set { control = value; Changed(); } }
        public string DateTimeFormat { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyle { get; set; }
        public ProgressBarInfo ProgressBarInfo { get; } = new ProgressBarInfo();
    }

    public class UltraStatusPanelsCollection : KeyedSubObjectsCollectionBase<UltraStatusPanel>
    {
        readonly UltraStatusBar bar;
        internal UltraStatusPanelsCollection(UltraStatusBar bar) { this.bar = bar; }
        public override UltraStatusPanel Add(UltraStatusPanel panel) { panel.Bar = bar; base.Add(panel); bar.Refit(panel); return panel; }
        public UltraStatusPanel Add(string key) { return Add(new UltraStatusPanel { Key = key }); }
        public override void Remove(UltraStatusPanel panel) { base.Remove(panel); if (panel.Item != null) bar.Items.Remove(panel.Item); }
    }

    /// <summary>A status strip whose panels are reached by key.</summary>
    public class UltraStatusBar : StatusStrip, ISupportInitialize
    {
        readonly Dictionary<Control, string> statusTexts = new Dictionary<Control, string>();
        // Keeps the height it is given (Mono's strip grows with fixed-width panels when sized to its items).
        public UltraStatusBar() { Panels = new UltraStatusPanelsCollection(this); AutoSize = false; clock.Tick += (s, e) => ShowClock(); clock.Start(); }
        // Date and time panels follow the clock.
        readonly System.Windows.Forms.Timer clock = new System.Windows.Forms.Timer { Interval = 1000 };
        void ShowClock() { foreach (var p in Panels) if (p.Item != null && (p.Style == PanelStyle.Date || p.Style == PanelStyle.Time)) p.Item.Text = DateTime.Now.ToString(p.DateTimeFormat); }
        protected override void Dispose(bool disposing) { if (disposing) clock.Dispose(); base.Dispose(disposing); }
        public UltraStatusPanelsCollection Panels { get; }
        public DefaultableBoolean SizeGripVisible { get => SizingGrip ? DefaultableBoolean.True : DefaultableBoolean.False; set => SizingGrip = value != DefaultableBoolean.False; }
        public Appearance Appearance { get; set; } = new Appearance();
        public event PanelEventHandler ButtonClick;

        /// <summary>Shows a text in the AutoStatusText panel while the mouse is over the control.</summary>
        public void SetStatusBarText(Control control, string text)
        {
            if (!statusTexts.ContainsKey(control))
            {
                control.MouseEnter += (s, e) => { var p = Panels.FirstOrDefault(x => x.Style == PanelStyle.AutoStatusText); if (p != null) p.Text = statusTexts[control]; };
            }
            statusTexts[control] = text;
        }

        internal void Refit(UltraStatusPanel p)
        {
            int index = p.Item == null ? -1 : Items.IndexOf(p.Item);
            if (p.Item != null) Items.Remove(p.Item);
            ToolStripItem item;
            switch (p.Style)
            {
                case PanelStyle.ProgressBar:
                    var pb = new ToolStripProgressBar { Minimum = p.ProgressBarInfo.Minimum, Maximum = p.ProgressBarInfo.Maximum };
                    p.ProgressBarInfo.Bar = pb; item = pb; break;
                case PanelStyle.ControlContainer:
                    // Only a control placed on the bar (or on nothing) goes into the panel; one elsewhere on the form stays there.
                    var holder = p.Control?.Parent as ControlHolder;
                    if (holder == null && p.Control != null && (p.Control.Parent == null || p.Control.Parent == this)) holder = new ControlHolder(p.Control);
                    item = holder != null ? new ToolStripControlHost(holder) { AutoSize = false, Width = p.Control.Width } : (ToolStripItem)new ToolStripStatusLabel(); break;
                case PanelStyle.Button:
                case PanelStyle.StateButton:
                    var b = new ToolStripButton(); b.Click += (s, e) => ButtonClick?.Invoke(this, new PanelEventArgs(p)); item = b; break;
                default:
                    item = new ToolStripStatusLabel { Spring = p.SizingMode == PanelSizingMode.Spring, TextAlign = ContentAlignment.MiddleLeft }; break;
            }
            if (!(item is ToolStripControlHost)) item.Text = p.Style == PanelStyle.Date || p.Style == PanelStyle.Time ? DateTime.Now.ToString(p.DateTimeFormat) : p.Text; // a hosted control (or progress bar) keeps its own text
            if (p.SizingMode == PanelSizingMode.Fixed || p.SizingMode == PanelSizingMode.Adjustable) { item.AutoSize = false; item.Width = p.Width; }
            item.Visible = p.Visible; item.Enabled = p.Enabled; item.ToolTipText = p.ToolTipText;
            p.Item = item;
            if (index >= 0) Items.Insert(index, item); else Items.Add(item);
        }
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Mono neither paints nor sizes a Label (LinkLabel) set straight on a ToolStrip, so a panel's control sits in a plain panel that is hosted.</summary>
        class ControlHolder : Panel
        {
            internal ControlHolder(Control control) { BackColor = Color.Transparent; Size = control.Size; control.Location = Point.Empty; Controls.Add(control); }
        }
    }
}

namespace Infragistics.Win.UltraWinProgressBar
{
    public enum ProgressBarStyle { Default, Segmented, Continuous, SegmentedPartial }

    public class UltraProgressBar : ProgressBar
    {
        ProgressBarStyle style;
        public new ProgressBarStyle Style { get => style; set { style = value; base.Style = value == ProgressBarStyle.Continuous ? System.Windows.Forms.ProgressBarStyle.Continuous : System.Windows.Forms.ProgressBarStyle.Blocks; } }
        /// <summary>
        /// TextVisible is only stored here and no text is drawn on the bar, unlike the Infragistics
        /// progress bar, which draws its text when this is true.
        /// </summary>
        public bool TextVisible { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
    }
}

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipInfo
    {
        public UltraToolTipInfo() { }
        public UltraToolTipInfo(string toolTipText, ToolTipImage toolTipImage, string toolTipTitle, DefaultableBoolean enabled)
        { ToolTipText = toolTipText; ToolTipImage = toolTipImage; ToolTipTitle = toolTipTitle; Enabled = enabled; }
        public string ToolTipText { get; set; }
        public ToolTipImage ToolTipImage { get; set; }
        public string ToolTipTitle { get; set; }
        public DefaultableBoolean Enabled { get; set; }
    }

    /// <summary>Gives controls their tool tips.</summary>
    public class UltraToolTipManager : Component
    {
        readonly System.Windows.Forms.ToolTip tip = new System.Windows.Forms.ToolTip();
        readonly Dictionary<Control, UltraToolTipInfo> infos = new Dictionary<Control, UltraToolTipInfo>();
        public UltraToolTipManager() { }
        public UltraToolTipManager(IContainer container) { container?.Add(this); }
        public Control ContainingControl { get; set; }
        public void SetUltraToolTip(Control control, UltraToolTipInfo info)
        {
            infos[control] = info;
            // Only the text reaches the WinForms ToolTip, so ToolTipTitle and ToolTipImage are
            // ignored in this stub, unlike Infragistics, which shows the title and image in the
            // tip.
            tip.SetToolTip(control, info == null || info.Enabled == DefaultableBoolean.False ? null : info.ToolTipText);
        }
        public UltraToolTipInfo GetUltraToolTip(Control control) { UltraToolTipInfo i; return infos.TryGetValue(control, out i) ? i : null; }
    }
}

namespace Infragistics.Win.UltraMessageBox
{
    public class UltraMessageBoxInfo : IDisposable
    {
        public void Dispose() { }
        public IWin32Window Owner { get; set; }
        public string Caption { get; set; }
        public string Header { get; set; }
        public string Text { get; set; }
        public string TextFormatted { get; set; }
        public MessageBoxButtons Buttons { get; set; }
        public MessageBoxDefaultButton DefaultButton { get; set; }
        public MessageBoxIcon Icon { get; set; }
        public Appearance ContentAreaAppearance { get; set; } = new Appearance();
    }

    /// <summary>Shows message boxes: header and text (formatted text as plain text) in a MessageBox.</summary>
    public class UltraMessageBoxManager : Component
    {
        public UltraMessageBoxManager() { }
        public UltraMessageBoxManager(IContainer container) { container?.Add(this); }
        public Control ContainingControl { get; set; }
        public DialogResult ShowMessageBox(UltraMessageBoxInfo info)
        {
            var text = info.Text ?? FormattedLinkLabel.UltraFormattedLinkLabel.Parse(System.Text.RegularExpressions.Regex.Replace(info.TextFormatted ?? "", "</p>\\s*<p>", "<br/><br/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase), new List<Tuple<int, int, string>>());
            if (!string.IsNullOrEmpty(info.Header)) text = info.Header + Environment.NewLine + Environment.NewLine + text;
            return MessageBox.Show(info.Owner ?? ContainingControl, text, info.Caption ?? "", info.Buttons, info.Icon, info.DefaultButton);
        }
    }
}
