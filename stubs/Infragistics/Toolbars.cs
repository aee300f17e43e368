// Stand-in for Infragistics UltraWinToolbars (tools shown as MenuStrip/ToolStrip/ContextMenuStrip items): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinToolbars
{
    public enum DockedPosition { Top, Left, Right, Bottom, Floating }
    public enum DropDownArrowStyle { Default, None, Standard, Segmented, SegmentedStateButton }
    public enum ToolDisplayStyle { Default, DefaultForToolType, ImageOnlyOnToolbars, TextOnlyInMenus, TextOnlyAlways, ImageAndText }
    [Flags] public enum RuntimeCustomizationOptions { None = 0, AllowCustomizeDialog = 1, AllowToolbarRemoval = 2, AllowAltClickToolDragging = 4, AllowImageEditing = 8, Default = 15 }
    public enum StateButtonMenuDisplayStyle { Default, DisplayCheckmark, DisplayToolImage }
    public enum GrabHandleStyle { Default, None, Standard, Office2000, Caption, Never }
    public enum RibbonToolSize { Default, Large, Normal, Small, ImageOnly }
    public enum ToolbarStyle { Default, Office2000, OfficeXP, Office2003, VisualStudio2005, Office2007, Office2010, Office2013, WindowsVista }
    public enum ToolTipDisplayStyle { Default, Standard, BalloonTip, None }

    public class ToolEventArgs : EventArgs
    {
        public ToolEventArgs(ToolBase tool) { Tool = tool; }
        public ToolBase Tool { get; }
    }
    public class ToolClickEventArgs : ToolEventArgs { public ToolClickEventArgs(ToolBase tool, object listToolItem) : base(tool) { ListToolItem = listToolItem; } public object ListToolItem { get; } }
    public class BeforeToolDropdownEventArgs : ToolEventArgs
    {
        public BeforeToolDropdownEventArgs(ToolBase tool, ToolBase parentTool) : base(tool) { ParentTool = parentTool; }
        public ToolBase ParentTool { get; }
        public bool Cancel { get; set; }
    }
    public class ToolDropdownEventArgs : ToolEventArgs { public ToolDropdownEventArgs(ToolBase tool) : base(tool) { } }
    public class BeforeToolbarListDropdownEventArgs : CancelEventArgs
    {
        public bool ShowCustomizeMenuItem { get; set; } = true;
        public bool ShowLockToolbarsMenuItem { get; set; } = true;
    }
    public class GalleryToolItemEventArgs : EventArgs { }
    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);
    public delegate void BeforeToolDropdownEventHandler(object sender, BeforeToolDropdownEventArgs e);
    public delegate void ToolDropdownEventHandler(object sender, ToolDropdownEventArgs e);
    public delegate void BeforeToolbarListDropdownEventHandler(object sender, BeforeToolbarListDropdownEventArgs e);
    public delegate void GalleryToolItemEventHandler(object sender, GalleryToolItemEventArgs e);

    public class AppearancesSmall
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
        public Appearance PressedAppearance { get; set; } = new Appearance();
        public Appearance AppearanceOnMenu { get; set; } = new Appearance();
        public Appearance AppearanceOnToolbar { get; set; } = new Appearance();
        public Appearance HotTrackAppearanceOnMenu { get; set; } = new Appearance();
        public Appearance HotTrackAppearanceOnToolbar { get; set; } = new Appearance();
        public Appearance PressedAppearanceOnMenu { get; set; } = new Appearance();
        public Appearance PressedAppearanceOnToolbar { get; set; } = new Appearance();
    }
    public class AppearancesLarge : AppearancesSmall { }

    /// <summary>What all instances of a tool share; a change shows at once on every menu or toolbar item of the tool.</summary>
    public class SharedProps : Infragistics.Shared.SubObjectBase
    {
        string caption, toolTip; bool enabled = true, visible = true; Shortcut shortcut;
        internal ToolBase Tool;
        internal bool Checked;
        void Changed() { Tool?.Manager?.SyncTool(Tool.Key); }
        public string Caption { get => caption; set { caption = value; Changed(); } }
        public bool Enabled { get => enabled; set { enabled = value; Changed(); } }
        public bool Visible { get => visible; set { visible = value; Changed(); } }
        public string ToolTipText { get => toolTip; set { toolTip = value; Changed(); } }
        public Shortcut Shortcut { get => shortcut; set { shortcut = value; Changed(); } }
        public string Category { get; set; }
        public string DescriptionOnMenu { get; set; }
        public string CustomizerCaption { get; set; }
        public ToolDisplayStyle DisplayStyle { get; set; }
        public int Width { get; set; }
        public bool AllowMultipleInstances { get; set; } = true;
        public AppearancesSmall AppearancesSmall { get; } = new AppearancesSmall();
        public AppearancesLarge AppearancesLarge { get; } = new AppearancesLarge();
        internal Image Image => (AppearancesSmall.Appearance.Image ?? AppearancesLarge.Appearance.Image) as Image;
    }

    public class InstanceProps
    {
        internal ToolBase Tool;
        bool first; DefaultableBoolean visible; string caption;
        void Changed() { Tool?.Manager?.SyncTool(Tool.Key); }
        public bool IsFirstInGroup { get => first; set { first = value; Changed(); } }
        public DefaultableBoolean Visible { get => visible; set { visible = value; Changed(); } }
        public string Caption { get => caption; set { caption = value; Changed(); } }
        public RibbonToolSize PreferredSizeOnRibbon { get; set; }
        public string ButtonGroup { get; set; }
        public ToolDisplayStyle DisplayStyle { get; set; }
    }

    /// <summary>A command: one root tool in the manager's Tools, and instances of it in toolbars and menus sharing its SharedProps.</summary>
    public abstract class ToolBase : KeyedSubObjectBase
    {
        SharedProps shared;
        internal UltraToolbarsManager OwnManager;
        internal object Container;

        protected ToolBase(string key)
        {
            Key = key;
            shared = new SharedProps { Tool = this };
            InstanceProps = new InstanceProps { Tool = this };
        }
        public UltraToolbarsManager Manager => OwnManager ?? (Container as ToolsCollection)?.Manager;
        internal ToolBase Root { get { var m = Manager; return m != null && m.Tools.Exists(Key) ? m.Tools[Key] : this; } }
        public SharedProps SharedProps => ReferenceEquals(Root, this) ? shared : Root.SharedProps;
        public SharedProps SharedPropsInternal => shared;
        public InstanceProps InstanceProps { get; private set; }
        public new object Tag { get => SharedProps.Tag; set => SharedProps.Tag = value; }
        public object Owner => Container is ToolsCollection ? ((ToolsCollection)Container).OwnerObject : (object)Manager;
        public bool EnabledResolved => SharedProps.Enabled;
        public bool VisibleResolved => SharedProps.Visible && InstanceProps.Visible != DefaultableBoolean.False;
        public string CaptionResolved => InstanceProps.Caption ?? SharedProps.Caption ?? "";

        /// <summary>A new instance of this tool (same key and shared settings, own instance settings).</summary>
        internal ToolBase CreateInstance()
        {
            var t = (ToolBase)MemberwiseClone();
            t.InstanceProps = new InstanceProps { Tool = t };
            t.OwnManager = null;
            t.Container = null;
            t.OnCloned(this);
            return t;
        }
        protected virtual void OnCloned(ToolBase source) { }
        internal virtual ToolStripItem CreateItem(bool inMenu)
        {
            ToolStripItem item = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            item.Click += (s, e) => Manager?.OnToolClick(this);
            return item;
        }
        internal virtual void Apply(ToolStripItem item)
        {
            var sp = SharedProps;
            item.Text = CaptionResolved;
            item.Enabled = sp.Enabled;
            item.Visible = VisibleResolved;
            item.ToolTipText = sp.ToolTipText;
            item.Image = sp.Image;
            var mi = item as ToolStripMenuItem;
            // The menu shows the shortcut; the manager's form raises it for the tool itself (HookShortcuts), not for this menu instance.
            if (mi != null && sp.Shortcut != Shortcut.None) mi.ShortcutKeyDisplayString = new KeysConverter().ConvertToString((Keys)(int)sp.Shortcut);
        }
    }

    public class ButtonTool : ToolBase { public ButtonTool(string key) : base(key) { } }

    public class LabelTool : ToolBase
    {
        public LabelTool(string key) : base(key) { }
        public void ApplyControlTheme() { }
        internal override ToolStripItem CreateItem(bool inMenu) { return new ToolStripLabel(); }
    }

    public class TextBoxTool : ToolBase
    {
        string text;
        public TextBoxTool(string key) : base(key) { }
        public string Text { get => text; set { text = value; Manager?.SyncTool(Key); } }
        internal override ToolStripItem CreateItem(bool inMenu)
        {
            var tb = new ToolStripTextBox();
            tb.TextChanged += (s, e) => text = tb.Text;
            tb.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) Manager?.OnToolClick(this); };
            return tb;
        }
        internal override void Apply(ToolStripItem item) { base.Apply(item); item.Text = text; if (SharedProps.Width > 0) item.Width = SharedProps.Width; }
    }

    public class ComboBoxTool : ToolBase
    {
        ValueList valueList = new ValueList();
        object value;
        public ComboBoxTool(string key) : base(key) { }
        protected override void OnCloned(ToolBase source) { }
        public ValueList ValueList { get => valueList; set => valueList = value ?? new ValueList(); }
        public DropDownStyle DropDownStyle { get; set; }
        public int SelectedIndex { get => valueList.ValueListItems.All.ToList().FindIndex(i => Equals(i.DataValue, Value)); set { Value = value >= 0 && value < valueList.ItemCount ? valueList.ValueListItems[value].DataValue : null; } }
        /// <summary>As in Infragistics, one value for the tool and all its instances (the root tool reads what a toolbar's instance chose).</summary>
        public object Value { get => ((ComboBoxTool)Root).value; set { ((ComboBoxTool)Root).value = value; Manager?.SyncTool(Key); } }
        public string Text => valueList.GetText(Value) ?? Convert.ToString(Value);
        internal override ToolStripItem CreateItem(bool inMenu)
        {
            var cb = new ToolStripComboBox();
            cb.SelectedIndexChanged += (s, e) => { var i = cb.SelectedItem as ValueListItem; if (i != null && !Equals(i.DataValue, Value)) { ((ComboBoxTool)Root).value = i.DataValue; Manager?.OnToolValueChanged(this); } };
            return cb;
        }
        internal override void Apply(ToolStripItem item)
        {
            var cb = (ToolStripComboBox)item;
            cb.Enabled = SharedProps.Enabled; cb.Visible = VisibleResolved; cb.ToolTipText = SharedProps.ToolTipText;
            cb.DropDownStyle = DropDownStyle == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            if (SharedProps.Width > 0) cb.Width = SharedProps.Width;
            cb.Items.Clear();
            foreach (var i in valueList.ValueListItems) cb.Items.Add(i);
            cb.SelectedItem = valueList.ValueListItems.FirstOrDefault(i => Equals(i.DataValue, Value));
        }
    }

    /// <summary>A tool that shows a list of tools or a control in a drop-down.</summary>
    public abstract class PopupToolBase : ToolBase
    {
        protected PopupToolBase(string key) : base(key) { }
        internal ToolStripDropDown Shown;
        internal abstract ToolStripDropDown CreateDropDown();
        public void ShowPopup() { ShowPopup(Cursor.Position, null); }
        public void ShowPopup(Point screenPoint) { ShowPopup(screenPoint, null); }
        public void ShowPopup(Control owner) { ShowPopup(Cursor.Position, owner); }
        /// <summary>Raises BeforeToolDropdown and, unless cancelled, shows the drop-down at a screen point.</summary>
        public virtual void ShowPopup(Point screenPoint, Control owner)
        {
            if (Manager != null && !Manager.OnBeforeToolDropdown(this)) return;
            ClosePopup();
            Shown = CreateDropDown();
            Shown.Show(screenPoint);
        }
        public void ClosePopup() { Shown?.Close(); Shown = null; }
        public bool IsOpen => Shown != null && Shown.Visible;
    }

    public class PopupMenuTool : PopupToolBase
    {
        public PopupMenuTool(string key) : base(key) { Tools = new ToolsCollection(this); }
        public ToolsCollection Tools { get; }
        public DropDownArrowStyle DropDownArrowStyle { get; set; }
        public ToolDisplayStyle CustomizedDisplayStyle { get; set; }
        public bool Checked { get => SharedProps.Checked; set { SharedProps.Checked = value; Manager?.SyncTool(Key); } }
        public ToolbarSettingsBase Settings { get; } = new ToolbarSettingsBase();
        internal override ToolStripDropDown CreateDropDown()
        {
            var cms = new ContextMenuStrip();
            Manager?.FillItems(cms.Items, Tools, true);
            return cms;
        }
        internal override ToolStripItem CreateItem(bool inMenu)
        {
            ToolStripDropDownItem item = inMenu ? new ToolStripMenuItem() : DropDownArrowStyle == DropDownArrowStyle.Segmented || DropDownArrowStyle == DropDownArrowStyle.SegmentedStateButton ? new ToolStripSplitButton() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            item.DropDownItems.Add(new ToolStripMenuItem("..."));
            item.DropDownOpening += (s, e) =>
            {
                item.DropDownItems.Clear();
                if (Manager != null && Manager.OnBeforeToolDropdown(this)) Manager.FillItems(item.DropDownItems, Tools, true);
            };
            var split = item as ToolStripSplitButton;
            // A segmented state button's button part toggles its checked state before the click.
            if (split != null) split.ButtonClick += (s, e) => { if (DropDownArrowStyle == DropDownArrowStyle.SegmentedStateButton) Checked = !Checked; Manager?.OnToolClick(this); };
            // In a menu, a click on a segmented item's text (not its submenu arrow) is its tool click.
            else if (inMenu && DropDownArrowStyle == DropDownArrowStyle.Segmented) item.Click += (s, e) => Manager?.OnToolClick(this);
            return item;
        }
    }

    public class PopupControlContainerTool : PopupToolBase
    {
        public PopupControlContainerTool(string key) : base(key) { }
        public Control Control { get; set; }
        public event BeforeToolDropdownEventHandler BeforeToolDropdown;
        public event ToolDropdownEventHandler AfterToolDropdown;
        public event ToolDropdownEventHandler AfterToolCloseup;
        public override void ShowPopup(Point screenPoint, Control owner)
        {
            var e = new BeforeToolDropdownEventArgs(this, null);
            BeforeToolDropdown?.Invoke(this, e);
            if (e.Cancel) return;
            base.ShowPopup(screenPoint, owner);
            AfterToolDropdown?.Invoke(this, new ToolDropdownEventArgs(this));
        }
        internal override ToolStripDropDown CreateDropDown()
        {
            var dd = new ToolStripDropDown { Padding = Padding.Empty };
            if (Control != null) dd.Items.Add(new ToolStripControlHost(Control) { AutoSize = false, Size = Control.Size, Padding = Padding.Empty });
            dd.Closed += (s, e) => { if (Control != null) dd.Items.Clear(); AfterToolCloseup?.Invoke(this, new ToolDropdownEventArgs(this)); };
            return dd;
        }
    }

    public class StateButtonTool : ToolBase
    {
        OptionSet optionSet;
        public StateButtonTool(string key) : base(key) { }
        public StateButtonTool(string key, string optionSetKey) : base(key) { OptionSetKey = optionSetKey; }
        internal string OptionSetKey;
        public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }
        public ToolDisplayStyle CustomizedDisplayStyle { get; set; }
        public OptionSet OptionSet
        {
            get => optionSet ?? (!string.IsNullOrEmpty(OptionSetKey) && Manager != null && Manager.OptionSets.Exists(OptionSetKey) ? Manager.OptionSets[OptionSetKey] : null);
            set { optionSet?.Tools.Remove(this); optionSet = value; if (value != null && !value.Tools.Contains(this)) value.Tools.Add(this); }
        }
        /// <summary>Checked state shared by all instances; checking one tool of an option set unchecks the others. A change raises ToolClick.</summary>
        public bool Checked
        {
            get => SharedProps.Checked;
            set
            {
                if (SharedProps.Checked == value) return;
                var set = OptionSet;
                if (!value && set != null && !set.AllowAllUp) return;
                SharedProps.Checked = value;
                if (value && set != null)
                    foreach (var t in set.Tools.Where(t => t.Key != Key && t.Checked).ToList()) { t.SharedProps.Checked = false; Manager?.SyncTool(t.Key); }
                Manager?.SyncTool(Key);
                Manager?.RaiseToolClick(this);
            }
        }
        internal override ToolStripItem CreateItem(bool inMenu)
        {
            ToolStripItem item = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            item.Click += (s, e) => { if (OptionSet != null && !OptionSet.AllowAllUp) Checked = true; else Checked = !Checked; };
            return item;
        }
        internal override void Apply(ToolStripItem item)
        {
            base.Apply(item);
            if (item is ToolStripMenuItem) ((ToolStripMenuItem)item).Checked = Checked;
            if (item is ToolStripButton) ((ToolStripButton)item).Checked = Checked;
        }
    }

    /// <summary>Tool instances in a toolbar, menu or ribbon group.</summary>
    public class ToolsCollection : KeyedSubObjectsCollectionBase<ToolBase>
    {
        internal readonly object OwnerObject;
        internal ToolsCollection(object owner) { OwnerObject = owner; }
        internal UltraToolbarsManager Manager
        {
            get
            {
                switch (OwnerObject)
                {
                    case UltraToolbarsManager m: return m;
                    case ToolBase t: return t.Manager;
                    case UltraToolbar b: return b.Manager;
                    case RibbonGroup g: return g.Manager;
                    case IManagerOwned o: return o.Manager;
                    default: return null;
                }
            }
        }
        public override ToolBase Add(ToolBase tool) { tool.Container = this; base.Add(tool); Manager?.Rebuild(); return tool; }
        /// <summary>Adds an instance of the manager's tool with this key.</summary>
        public ToolBase AddTool(string key)
        {
            var m = Manager;
            if (m == null || !m.Tools.Exists(key)) throw new ArgumentException("No tool with key " + key, nameof(key));
            return Add(m.Tools[key].CreateInstance());
        }
        public ToolBase InsertTool(int index, string key) { var t = Manager.Tools[key].CreateInstance(); t.Container = this; Insert(index, t); Manager?.Rebuild(); return t; }
        public void AddToolRange(string[] keys) { foreach (var k in keys) AddTool(k); }
        public override void Clear() { base.Clear(); Manager?.Rebuild(); }
    }

    internal interface IManagerOwned { UltraToolbarsManager Manager { get; } }

    /// <summary>The manager's root tools.</summary>
    public class RootToolsCollection : KeyedSubObjectsCollectionBase<ToolBase>
    {
        readonly UltraToolbarsManager manager;
        internal RootToolsCollection(UltraToolbarsManager manager) { this.manager = manager; }
        public override ToolBase Add(ToolBase tool) { tool.OwnManager = manager; base.Add(tool); return tool; }
        public override void Remove(ToolBase tool) { base.Remove(tool); manager.Rebuild(); }
    }

    public class OptionSet : KeyedSubObjectBase
    {
        internal OptionSet(string key, bool allowAllUp) { Key = key; AllowAllUp = allowAllUp; }
        public bool AllowAllUp { get; set; }
        public List<StateButtonTool> Tools { get; } = new List<StateButtonTool>();
        public StateButtonTool CheckedTool => Tools.FirstOrDefault(t => t.Checked);
    }

    public class OptionSetCollection : KeyedSubObjectsCollectionBase<OptionSet>
    {
        public int Add(string key) { return Add(true, key); }
        public int Add(bool allowAllUp, string key) { Add(new OptionSet(key, allowAllUp)); return Count - 1; }
    }

    public class ToolbarSettingsBase
    {
        public GrabHandleStyle GrabHandleStyle { get; set; }
        public ToolDisplayStyle ToolDisplayStyle { get; set; }
        public int ToolSpacing { get; set; }
        public DefaultableBoolean AllowCustomize { get; set; }
        public DefaultableBoolean AllowFloating { get; set; }
        public DefaultableBoolean AllowHiding { get; set; }
        public DefaultableBoolean FillEntireRow { get; set; }
        public UIElementBorderStyle BorderStyleDocked { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance DockedAppearance { get; set; } = new Appearance();
        public Appearance FloatingAppearance { get; set; } = new Appearance();
        public Appearance ToolAppearance { get; set; } = new Appearance();
    }
    public class ToolbarSettings : ToolbarSettingsBase { }

    public class UltraToolbar : KeyedSubObjectBase
    {
        internal UltraToolbarsManager OwnerManager;
        internal ToolStrip Strip;
        public UltraToolbar(string key) { Key = key; Tools = new ToolsCollection(this); }
        public UltraToolbarsManager Manager => OwnerManager;
        public ToolsCollection Tools { get; }
        public int DockedColumn { get; set; }
        public int DockedRow { get; set; }
        public DockedPosition DockedPosition { get; set; }
        public bool IsMainMenuBar { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public ToolbarSettingsBase Settings { get; } = new ToolbarSettingsBase();
        public int Height => Strip?.Height ?? 25;
    }

    public class ToolbarsCollection : KeyedSubObjectsCollectionBase<UltraToolbar>
    {
        readonly UltraToolbarsManager manager;
        internal ToolbarsCollection(UltraToolbarsManager manager) { this.manager = manager; }
        public override UltraToolbar Add(UltraToolbar bar) { bar.OwnerManager = manager; base.Add(bar); manager.Rebuild(); return bar; }
        public UltraToolbar AddToolbar(string key) { return Add(new UltraToolbar(key)); }
    }

    public class RibbonGroup : KeyedSubObjectBase, IManagerOwned
    {
        internal RibbonTab Tab;
        public RibbonGroup(string key) { Key = key; Tools = new ToolsCollection(this); }
        public RibbonGroup(string key, string caption) : this(key) { Caption = caption; }
        public UltraToolbarsManager Manager => Tab?.Manager;
        public ToolsCollection Tools { get; }
        public string Caption { get; set; }
        public RibbonToolSize PreferredToolSize { get; set; }
    }
    public class RibbonGroupCollection : KeyedSubObjectsCollectionBase<RibbonGroup>
    {
        readonly RibbonTab tab;
        internal RibbonGroupCollection(RibbonTab tab) { this.tab = tab; }
        public override RibbonGroup Add(RibbonGroup g) { g.Tab = tab; base.Add(g); tab.Manager?.Rebuild(); return g; }
        public RibbonGroup Add(string key) { return Add(new RibbonGroup(key)); }
    }
    public class RibbonTab : KeyedSubObjectBase
    {
        internal UltraToolbarsManager OwnerManager;
        public RibbonTab(string key) { Key = key; Groups = new RibbonGroupCollection(this); }
        public UltraToolbarsManager Manager => OwnerManager;
        public RibbonGroupCollection Groups { get; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
    }
    public class RibbonTabCollection : KeyedSubObjectsCollectionBase<RibbonTab>
    {
        readonly UltraToolbarsManager manager;
        internal RibbonTabCollection(UltraToolbarsManager manager) { this.manager = manager; }
        public override RibbonTab Add(RibbonTab tab) { tab.OwnerManager = manager; base.Add(tab); manager.Rebuild(); return tab; }
        public RibbonTab Add(string key) { return Add(new RibbonTab(key)); }
    }
    public class ToolArea : IManagerOwned
    {
        readonly UltraToolbarsManager manager;
        internal ToolArea(UltraToolbarsManager manager) { this.manager = manager; Tools = new ToolsCollection(this); NonInheritedTools = Tools; }
        public UltraToolbarsManager Manager => manager;
        public ToolsCollection Tools { get; }
        public ToolsCollection NonInheritedTools { get; }
    }
    public class ApplicationMenu
    {
        internal ApplicationMenu(UltraToolbarsManager m) { ToolAreaLeft = new ToolArea(m); ToolAreaRight = new ToolArea(m); }
        public ToolArea ToolAreaLeft { get; }
        public ToolArea ToolAreaRight { get; }
    }
    public class Ribbon
    {
        readonly UltraToolbarsManager manager;
        bool visible;
        internal Ribbon(UltraToolbarsManager m) { manager = m; Tabs = new RibbonTabCollection(m); ApplicationMenu = new ApplicationMenu(m); QuickAccessToolbar = new ToolArea(m); }
        public RibbonTabCollection Tabs { get; }
        public RibbonTabCollection NonInheritedRibbonTabs => Tabs;
        public ApplicationMenu ApplicationMenu { get; }
        public ToolArea QuickAccessToolbar { get; }
        public bool Visible { get => visible; set { visible = value; manager.Rebuild(); } }
        public string FileMenuButtonCaption { get; set; } = "File";
        public string Caption { get; set; }
    }

    /// <summary>A strip along an edge of the form that holds the manager's toolbars docked there.</summary>
    public class UltraToolbarsDockArea : Control
    {
        DockedPosition position;
        UltraToolbarsManager manager;
        public DockedPosition DockedPosition
        {
            get => position;
            set { position = value; Dock = value == DockedPosition.Left ? DockStyle.Left : value == DockedPosition.Right ? DockStyle.Right : value == DockedPosition.Bottom ? DockStyle.Bottom : DockStyle.Top; Fit(); }
        }
        public UltraToolbarsManager ToolbarsManager { get => manager; set { manager = value; manager?.Rebuild(); } }
        public int InitialResizeAreaExtent { get; set; }
        internal void Fit()
        {
            bool horizontal = Dock == DockStyle.Top || Dock == DockStyle.Bottom;
            int extent = Controls.Cast<Control>().Where(c => c.Visible).Sum(c => horizontal ? c.Height : c.Width);
            if (horizontal) Height = extent; else Width = extent;
        }
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); e.Control.SizeChanged += (s, a) => Fit(); Fit(); }
    }

    /// <summary>Shows its tools as menus and toolbars on DockWithinContainer, as context menus of controls, and raises ToolClick.</summary>
    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        Control container;
        bool initializing, rebuildPending;
        readonly List<KeyValuePair<ToolStripItem, ToolBase>> bindings = new List<KeyValuePair<ToolStripItem, ToolBase>>();
        readonly List<ToolStrip> strips = new List<ToolStrip>();
        Form keyForm;

        public UltraToolbarsManager() { Tools = new RootToolsCollection(this); Toolbars = new ToolbarsCollection(this); Ribbon = new Ribbon(this); }
        public UltraToolbarsManager(IContainer container) : this() { container?.Add(this); }
        public RootToolsCollection Tools { get; }
        public OptionSetCollection OptionSets { get; } = new OptionSetCollection();
        public ToolbarsCollection Toolbars { get; }
        public ToolbarSettings ToolbarSettings { get; } = new ToolbarSettings();
        public Ribbon Ribbon { get; }
        public Appearance Appearance { get; set; } = new Appearance();
        public int DesignerFlags { get; set; }
        public Type DockWithinContainerBaseType { get; set; }
        /// <summary>
        /// In this stub, these settings down to ShowShortcutsInToolTips are only stored and nothing
        /// reads them. The real manager uses them to style its toolbars and menus, to offer runtime
        /// customization and to decide how tooltips are shown.
        /// </summary>
        public RuntimeCustomizationOptions RuntimeCustomizationOptions { get; set; }
        public bool LockToolbars { get; set; }
        public int ShowFullMenusDelay { get; set; }
        public bool ShowQuickCustomizeButton { get; set; }
        public bool UseLargeImagesOnMenu { get; set; }
        public bool UseLargeImagesOnToolbar { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public ToolbarStyle Style { get; set; }
        public string SettingsKey { get; set; }
        public ToolTipDisplayStyle ToolTipDisplayStyle { get; set; }
        public bool ShowToolTips { get; set; } = true;
        public bool ShowMenuShadows { get; set; }
        public bool AlwaysShowMenusExpanded { get; set; }
        public DefaultableBoolean Office2007UICompatibility { get; set; }
        public bool ShowShortcutsInToolTips { get; set; }

        public event ToolClickEventHandler ToolClick;
        public event BeforeToolDropdownEventHandler BeforeToolDropdown;
        public event UIElementEventHandler MouseEnterElement;
        /// <summary>
        /// This event and the next two are never raised in this stub. The real manager raises them
        /// when the toolbar list drops down, when the component is reset and when a gallery's
        /// active item changes.
        /// </summary>
        public event BeforeToolbarListDropdownEventHandler BeforeToolbarListDropdown;
        public event EventHandler AfterComponentReset;
        public event GalleryToolItemEventHandler GalleryToolActiveItemChange;
        public event ToolEventHandler ToolValueChanged;

        public Control DockWithinContainer
        {
            get => container;
            set { container = value; Rebuild(); }
        }

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Rebuild(); }

        internal void OnToolClick(ToolBase tool) { if (tool.SharedProps.Enabled) RaiseToolClick(tool); }
        internal void RaiseToolClick(ToolBase tool) { ToolClick?.Invoke(this, new ToolClickEventArgs(tool, null)); }
        internal void OnToolValueChanged(ToolBase tool) { ToolValueChanged?.Invoke(this, new ToolEventArgs(tool)); }
        internal bool OnBeforeToolDropdown(ToolBase tool)
        {
            var e = new BeforeToolDropdownEventArgs(tool, null);
            BeforeToolDropdown?.Invoke(this, e);
            return !e.Cancel;
        }

        /// <summary>Lets the control show the popup menu tool of this key as its context menu.</summary>
        public void SetContextMenuUltra(Control control, string key)
        {
            if (string.IsNullOrEmpty(key)) { control.ContextMenuStrip = null; return; }
            var cms = new ContextMenuStrip();
            cms.Items.Add("...");
            cms.Opening += (s, e) =>
            {
                cms.Items.Clear();
                // The tool is looked up when the menu opens: no menu while the manager has none of that key.
                var popup = Tools.Exists(key) ? Tools[key] as PopupMenuTool : null;
                if (popup == null || !OnBeforeToolDropdown(popup)) { e.Cancel = true; return; }
                FillItems(cms.Items, popup.Tools, true);
                e.Cancel = cms.Items.Count == 0;
            };
            control.ContextMenuStrip = cms;
        }
        /// <summary>
        /// This stub always returns null, unlike the real manager, which returns the key of the
        /// popup menu tool that SetContextMenuUltra assigned to the control.
        /// </summary>
        public string GetContextMenuUltra(Control control) { return null; }

        /// <summary>Adds an item per tool instance (with a separator before each one that starts a group).</summary>
        internal void FillItems(ToolStripItemCollection items, IEnumerable<ToolBase> tools, bool inMenu)
        {
            bindings.RemoveAll(b => b.Key.IsDisposed || b.Key.Owner == null && !items.Contains(b.Key));
            foreach (var tool in tools)
            {
                if (tool.InstanceProps.IsFirstInGroup && items.Count > 0) items.Add(new ToolStripSeparator());
                var item = tool.CreateItem(inMenu);
                item.Tag = tool;
                tool.Apply(item);
                item.MouseEnter += (s, e) => MouseEnterElement?.Invoke(this, new UIElementEventArgs(new UIElement(null, tool)));
                bindings.Add(new KeyValuePair<ToolStripItem, ToolBase>(item, tool));
                items.Add(item);
            }
        }

        internal void SyncTool(string key)
        {
            foreach (var b in bindings.ToList()) if (!b.Key.IsDisposed && b.Value.Key == key) b.Value.Apply(b.Key);
        }

        /// <summary>Builds the menus and toolbars again on the container (once the designer code is done).</summary>
        internal void Rebuild()
        {
            if (initializing || container == null || rebuildPending) return;
            rebuildPending = true;
            if (container.IsHandleCreated) container.BeginInvoke((Action)(() => { rebuildPending = false; BuildStrips(); }));
            else container.HandleCreated += Container_HandleCreated;
        }
        void Container_HandleCreated(object sender, EventArgs e)
        {
            ((Control)sender).HandleCreated -= Container_HandleCreated;
            rebuildPending = false;
            BuildStrips();
        }

        static readonly System.Reflection.PropertyInfo MonoKeyboardCapture = typeof(Application).GetProperty("KeyboardCapture", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic);
        /// <summary>Mono keeps a strip left in keyboard mode (Escape on its menu) as Application.KeyboardCapture and sends it the
        /// next keys: let go of it before the strip is disposed (.NET has no such member).</summary>
        static void ReleaseKeyboard(ToolStrip s) { if (MonoKeyboardCapture != null && MonoKeyboardCapture.GetValue(null, null) == s) MonoKeyboardCapture.SetValue(null, null, null); }

        void BuildStrips()
        {
            // A menu still open keeps its items: the strips are built again once it closes.
            var open = strips.SelectMany(s => s.Items.OfType<ToolStripDropDownItem>()).FirstOrDefault(i => i.HasDropDownItems && i.DropDown.Visible);
            if (open != null)
            {
                rebuildPending = true;
                EventHandler closed = null;
                closed = (s, e) => { open.DropDownClosed -= closed; rebuildPending = false; Rebuild(); };
                open.DropDownClosed += closed;
                return;
            }
            foreach (var s in strips) { s.Parent?.Controls.Remove(s); ReleaseKeyboard(s); s.Dispose(); }
            strips.Clear();
            bindings.RemoveAll(b => b.Key.IsDisposed);
            if (container == null) return;
            HookShortcuts();
            var areas = container.Controls.OfType<UltraToolbarsDockArea>().Where(a => a.ToolbarsManager == this).ToList();
            // The real manager draws an Office-style ribbon that shows one selected tab's groups
            // at a time. This stub instead shows a menu strip for the application menu and stacks
            // a tool strip for every visible tab along the top, all at once.
            if (Ribbon.Visible)
            {
                var ms = new MenuStrip { Dock = DockStyle.Top };
                if (Ribbon.ApplicationMenu.ToolAreaLeft.Tools.Count > 0)
                {
                    var file = new ToolStripMenuItem(Ribbon.FileMenuButtonCaption ?? "File");
                    FillItems(file.DropDownItems, Ribbon.ApplicationMenu.ToolAreaLeft.Tools, true);
                    ms.Items.Add(file);
                }
                Place(ms, DockedPosition.Top, areas);
                // Each ribbon tab is a tool strip of its groups' tools, a separator between groups.
                foreach (var tab in Ribbon.Tabs.Where(t => t.Visible))
                {
                    var ts = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, LayoutStyle = ToolStripLayoutStyle.Flow, AccessibleName = tab.Caption ?? tab.Key };
                    foreach (var g in tab.Groups)
                    {
                        if (ts.Items.Count > 0) ts.Items.Add(new ToolStripSeparator());
                        FillItems(ts.Items, g.Tools, false);
                    }
                    Place(ts, DockedPosition.Top, areas);
                }
                if (Ribbon.QuickAccessToolbar.Tools.Count > 0)
                {
                    var qat = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden };
                    FillItems(qat.Items, Ribbon.QuickAccessToolbar.Tools, false);
                    Place(qat, DockedPosition.Top, areas);
                }
            }
            foreach (var bar in Toolbars.Where(b => b.Visible).OrderBy(b => b.DockedRow).ThenBy(b => b.DockedColumn))
            {
                ToolStrip strip = bar.IsMainMenuBar ? new MenuStrip() : new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
                FillItems(strip.Items, bar.Tools, bar.IsMainMenuBar);
                bar.Strip = strip;
                Place(strip, bar.DockedPosition, areas);
            }
            var form = container as Form;
            var menu = strips.OfType<MenuStrip>().FirstOrDefault();
            if (form != null && menu != null) form.MainMenuStrip = menu;
        }

        void Place(ToolStrip strip, DockedPosition pos, List<UltraToolbarsDockArea> areas)
        {
            // Floating falls to the last branch here and is docked at the top like Top. The real
            // manager shows a floating toolbar in its own small window.
            strip.Dock = pos == DockedPosition.Left ? DockStyle.Left : pos == DockedPosition.Right ? DockStyle.Right : pos == DockedPosition.Bottom ? DockStyle.Bottom : DockStyle.Top;
            if (strip.Dock == DockStyle.Left || strip.Dock == DockStyle.Right) strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
            strips.Add(strip);
            var area = areas.FirstOrDefault(a => a.DockedPosition == pos);
            if (area != null) { area.Controls.Add(strip); strip.BringToFront(); area.Fit(); }
            else { container.Controls.Add(strip); }
        }

        /// <summary>The tools' shortcut keys work anywhere on the form, as they do with menus.</summary>
        void HookShortcuts()
        {
            var form = container as Form ?? container.FindForm();
            if (form == null || form == keyForm) return;
            keyForm = form;
            form.KeyPreview = true;
            // Without a window manager Mono gives the keys to no window once a modal dialog closes (it activates the owner
            // through the window manager): when the dialog has enabled the form again, its active control takes them back.
            form.EnabledChanged += (s, e) => { if (form.Enabled && form.IsHandleCreated) form.BeginInvoke((Action)(() => { if (!Application.OpenForms.Cast<Form>().Any(f => f.ContainsFocus)) form.ActiveControl?.Focus(); })); };
            form.KeyDown += (s, e) =>
            {
                if (e.Handled || e.KeyData == Keys.None) return;
                var tool = Tools.FirstOrDefault(t => t.SharedProps.Shortcut != Shortcut.None && (Keys)(int)t.SharedProps.Shortcut == e.KeyData && t.SharedProps.Enabled);
                if (tool == null) return;
                e.Handled = e.SuppressKeyPress = true;
                var sb = tool as StateButtonTool;
                if (sb != null) sb.Checked = sb.OptionSet != null && !sb.OptionSet.AllowAllUp || !sb.Checked;
                else RaiseToolClick(tool);
            };
        }
    }
    public delegate void ToolEventHandler(object sender, ToolEventArgs e);
}
