// Stand-in for Infragistics UltraWinTabControl / UltraWinTabs (tab header over page controls): written from this project's callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinTabs
{
    public enum TabOrientation { Default, TopLeft, TopRight, BottomLeft, BottomRight, LeftTop, LeftBottom, RightTop, RightBottom }
    public enum TabLayoutStyle { Default, SingleRowAutoSize, SingleRowFixed, SingleRowSizeToFit, MultiRowAutoSize, MultiRowSizeToFit }
    public enum TabCloseButtonLocation { Default, None, HeaderArea, Tab }
    public enum TabCloseButtonVisibility { Default, Always, Never, WhenSelectedOrHotTracked }
    public enum TextOrientation { Default, Horizontal, Vertical }
}

namespace Infragistics.Win.UltraWinTabControl
{
    public enum UltraTabControlStyle { Default, Office2013, Office2007Ribbon, Wizard, Flat, VisualStudio2005 }

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab previous, UltraTab tab) { PreviousSelectedTab = previous; Tab = tab; }
        public UltraTab PreviousSelectedTab { get; }
        public UltraTab Tab { get; }
    }
    public class SelectedTabChangingEventArgs : CancelEventArgs { public SelectedTabChangingEventArgs(UltraTab tab) { Tab = tab; } public UltraTab Tab { get; } }
    public class TabClosingEventArgs : CancelEventArgs { public TabClosingEventArgs(UltraTab tab) { Tab = tab; } public UltraTab Tab { get; } }
    public class TabClosedEventArgs : EventArgs { public TabClosedEventArgs(UltraTab tab) { Tab = tab; } public UltraTab Tab { get; } }
    public delegate void SelectedTabChangedEventHandler(object sender, SelectedTabChangedEventArgs e);
    public delegate void SelectedTabChangingEventHandler(object sender, SelectedTabChangingEventArgs e);
    public delegate void TabClosingEventHandler(object sender, TabClosingEventArgs e);
    public delegate void TabClosedEventHandler(object sender, TabClosedEventArgs e);

    public class UltraTabPageControl : Panel
    {
        public UltraTab Tab { get; internal set; }
    }
    public class UltraTabSharedControlsPage : Panel { }

    public class TabAccessibleObject : AccessibleObject
    {
        readonly UltraTab tab;
        internal TabAccessibleObject(UltraTab tab) { this.tab = tab; }
        public override string Name { get => tab.Text; set { } }
    }

    /// <summary>A tab: its header text and the page control shown when it is selected.</summary>
    public class UltraTab : KeyedSubObjectBase
    {
        string text; bool visible = true; UltraTabPageControl page;
        internal UltraTabControlBase Owner;
        public UltraTab() { }
        public UltraTab(bool unused) { }
        public string Text { get => text; set { text = value; Owner?.SyncHeaders(); } }
        public UltraTabPageControl TabPage { get => page; set { page = value; if (value != null) value.Tab = this; } }
        public bool Visible { get => visible; set { visible = value; Owner?.SyncHeaders(); } }
        public bool Selected { get => Owner != null && Owner.SelectedTab == this; set { if (value && Owner != null) Owner.SelectedTab = this; } }
        public bool Active => Selected;
        public int Index => Owner?.Tabs.IndexOf(this) ?? -1;
        public string ToolTipText { get; set; }
        public TabCloseButtonVisibility CloseButtonVisibility { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance SelectedAppearance { get; set; } = new Appearance();
        public Appearance ActiveAppearance { get; set; } = new Appearance();
        public Appearance HotTrackAppearance { get; set; } = new Appearance();
        public AccessibleObject AccessibilityObject => new TabAccessibleObject(this);
        /// <summary>Hides the tab after TabClosing (unless cancelled), then raises TabClosed.</summary>
        public void Close() { Owner?.CloseTab(this); }
    }

    public class UltraTabsCollection : KeyedSubObjectsCollectionBase<UltraTab>
    {
        readonly UltraTabControlBase owner;
        internal UltraTabsCollection(UltraTabControlBase owner) { this.owner = owner; }
        public override UltraTab Add(UltraTab tab)
        {
            tab.Owner = owner;
            // A tab control (not a strip) gives each tab added in code its own page.
            if (tab.TabPage == null && owner is UltraTabControl) { tab.TabPage = new UltraTabPageControl(); owner.Controls.Add(tab.TabPage); }
            base.Add(tab); owner.SyncHeaders(); return tab;
        }
        public UltraTab Add(string key, string text)
        {
            var tab = new UltraTab { Key = key, Text = text };
            // A tab control's new tab comes with its own page (a tab strip's has none).
            if (owner is UltraTabControl) { tab.TabPage = new UltraTabPageControl { Visible = false }; owner.Controls.Add(tab.TabPage); }
            return Add(tab);
        }
        public UltraTab Add(string key) { return Add(key, key); }
        public override void Remove(UltraTab tab) { base.Remove(tab); owner.SyncHeaders(); }
    }

    /// <summary>A header strip of tabs (a TabControl with empty pages) over the page controls; the selected tab's page shows.</summary>
    public abstract class UltraTabControlBase : Control, ISupportInitialize
    {
        readonly TabControl header = new TabControl { Dock = DockStyle.Top, Height = 24 };
        UltraTab selected;
        bool syncing, initializing, announced;
        UltraTabSharedControlsPage shared;
        protected UltraTabControlBase()
        {
            Tabs = new UltraTabsCollection(this);
            Controls.Add(header);
            header.SelectedIndexChanged += (s, e) => { if (!syncing && header.SelectedTab != null) SelectedTab = (UltraTab)header.SelectedTab.Tag; };
        }
        public UltraTabsCollection Tabs { get; }
        public List<Control> SharedControls { get; } = new List<Control>();
        public UltraTabSharedControlsPage SharedControlsPage { get => shared; set { shared = value; if (value != null) { value.Dock = DockStyle.Fill; Controls.Add(value); } ShowSelected(); } }
        /// <summary>
        /// This stub keeps only two placements. Any Bottom value docks the header strip at the
        /// bottom, and every other value, including the Left and Right ones, docks it at the top.
        /// The getter only ever returns BottomLeft or TopLeft, so setting TopRight reads back as
        /// TopLeft. The real control places the tabs along the left or right edge for the Left and
        /// Right values.
        /// </summary>
        public TabOrientation TabOrientation { get => header.Dock == DockStyle.Bottom ? TabOrientation.BottomLeft : TabOrientation.TopLeft; set => header.Dock = value == TabOrientation.BottomLeft || value == TabOrientation.BottomRight ? DockStyle.Bottom : DockStyle.Top; }
        /// <summary>
        /// From here to StyleSetName, the properties are only stored in this stub and nothing reads
        /// them. The real control uses them to lay out, size and draw the tabs and their close
        /// buttons.
        /// </summary>
        public TabLayoutStyle TabLayoutStyle { get; set; }
        public TabCloseButtonLocation CloseButtonLocation { get; set; }
        public TextOrientation TextOrientation { get; set; }
        public UltraTabControlStyle Style { get; set; }
        public Size TabPadding { get; set; }
        public Size ImageSize { get; set; }
        public int MinTabWidth { get; set; }
        public string StyleSetName { get; set; }
        public event SelectedTabChangedEventHandler SelectedTabChanged;
        public event SelectedTabChangingEventHandler SelectedTabChanging;
        public event TabClosingEventHandler TabClosing;
        public event TabClosedEventHandler TabClosed;

        public UltraTab ActiveTab { get => SelectedTab; set => SelectedTab = value; }
        public UltraTab SelectedTab
        {
            get => selected;
            set
            {
                if (selected == value) return;
                var c = new SelectedTabChangingEventArgs(value);
                SelectedTabChanging?.Invoke(this, c);
                if (c.Cancel) { SyncHeaders(); return; }
                var prev = selected;
                selected = value;
                ShowSelected();
                SyncHeaders();
                announced = true;
                SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(prev, value));
            }
        }
        void ShowSelected()
        {
            foreach (var page in Controls.OfType<UltraTabPageControl>()) { page.Dock = DockStyle.Fill; page.Visible = selected != null && page == selected.TabPage; }
            if (selected?.TabPage != null)
            {
                selected.TabPage.BringToFront();
                foreach (var c in SharedControls.Concat(shared?.Controls.Cast<Control>() ?? Enumerable.Empty<Control>()).ToList()) if (c.Parent != selected.TabPage) { if (!SharedControls.Contains(c)) SharedControls.Add(c); c.Parent = selected.TabPage; }
            }
            else shared?.BringToFront();
            header.SendToBack();
        }
        internal void SyncHeaders()
        {
            if (initializing) return;
            syncing = true;
            try
            {
                header.TabPages.Clear();
                foreach (var t in Tabs.Where(t => t.Visible)) header.TabPages.Add(new TabPage(t.Text ?? t.Key) { Tag = t, ToolTipText = t.ToolTipText });
                // The first selection (none yet) is quiet: no SelectedTabChanging/Changed events.
                if (selected == null) { selected = Tabs.FirstOrDefault(t => t.Visible); if (selected != null) ShowSelected(); }
                else if (!selected.Visible) { var first = Tabs.FirstOrDefault(t => t.Visible); if (first != null && first != selected) { syncing = false; SelectedTab = first; syncing = true; } }
                foreach (TabPage p in header.TabPages) if (p.Tag == selected) header.SelectedTab = p;
            }
            finally { syncing = false; }
        }
        internal void CloseTab(UltraTab tab)
        {
            var e = new TabClosingEventArgs(tab);
            TabClosing?.Invoke(this, e);
            if (e.Cancel) return;
            tab.Visible = false;
            if (selected == tab) SelectedTab = Tabs.FirstOrDefault(t => t.Visible);
            TabClosed?.Invoke(this, new TabClosedEventArgs(tab));
        }
        // A tab selected quietly (the first one) is announced once the control is created, as the
        // real control does when it is first shown.
        protected override void OnCreateControl() { base.OnCreateControl(); if (!announced && selected != null) { announced = true; SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(null, selected)); } }
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); if (e.Control is UltraTabPageControl) ShowSelected(); }
        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; SyncHeaders(); ShowSelected(); }
    }

    public class UltraTabControl : UltraTabControlBase { }
    public class UltraTabStripControl : UltraTabControlBase { }
}
