// Stand-in for Infragistics UltraWinDock (panes docked at the edges of the host, shown, hidden, pinned): written from this project's callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinDock
{
    public enum DockedLocation { Floating, DockedLeft, DockedRight, DockedTop, DockedBottom }
    public enum ChildPaneStyle { Default, HorizontalSplit, VerticalSplit, TabGroup, SlidingGroup }
    public enum DragWindowStyle { Default, Standard, LayeredWindow, Outline }
    public enum UnpinnedTabHoverAction { Default, Flyout, None }

    public class PaneSettings
    {
        /// <summary>
        /// These appearances, AllowClose and AllowDockAsTab are only stored, so every pane looks
        /// and behaves the same here. In Infragistics they style tabs and captions and decide
        /// whether a pane can be closed or docked as a tab.
        /// </summary>
        public Appearance TabAppearance { get; set; } = new Appearance();
        public Appearance SelectedTabAppearance { get; set; } = new Appearance();
        public Appearance HotTrackingTabAppearance { get; set; } = new Appearance();
        public Appearance CaptionAppearance { get; set; } = new Appearance();
        public DefaultableBoolean AllowClose { get; set; }
        public DefaultableBoolean AllowDockAsTab { get; set; }
    }

    public class PaneDisplayedEventArgs : EventArgs { public PaneDisplayedEventArgs(DockableControlPane pane) { Pane = pane; } public DockableControlPane Pane { get; } }
    public class PaneHiddenEventArgs : EventArgs { public PaneHiddenEventArgs(DockableControlPane pane) { Pane = pane; } public DockableControlPane Pane { get; } }
    public delegate void PaneDisplayedEventHandler(object sender, PaneDisplayedEventArgs e);
    public delegate void PaneHiddenEventHandler(object sender, PaneHiddenEventArgs e);

    public abstract class DockablePaneBase : KeyedSubObjectBase
    {
        public DockableGroupPane Parent { get; internal set; }
        public virtual UltraDockManager Manager => Parent?.Manager;
        string text;
        internal ToolStripLabel CaptionLabel;
        public string Text { get => text; set { text = value; if (CaptionLabel != null) CaptionLabel.Text = value ?? Key; } }
        public Size Size { get; set; }
        public abstract bool IsVisible { get; }
    }

    public class DockablePanesCollection : KeyedSubObjectsCollectionBase<DockablePaneBase>
    {
        readonly DockableGroupPane owner;
        internal DockablePanesCollection(DockableGroupPane owner) { this.owner = owner; }
        public override DockablePaneBase Add(DockablePaneBase pane) { pane.Parent = owner; base.Add(pane); owner.Manager?.Arrange(); return pane; }
        public override void Insert(int index, DockablePaneBase pane) { pane.Parent = owner; base.Insert(index, pane); owner.Manager?.Arrange(); }
        public void Insert(DockablePaneBase pane, int index) { Insert(index, pane); }
        public override void Remove(DockablePaneBase pane) { base.Remove(pane); owner.Manager?.Arrange(); }
    }

    public class DockableGroupPane : DockablePaneBase
    {
        public DockableGroupPane() { Panes = new DockablePanesCollection(this); }
        public DockablePanesCollection Panes { get; }
        public bool HasChildPanes => Panes.Count > 0;
        public override bool IsVisible => Panes.Any(p => p.IsVisible);
        public ChildPaneStyle ChildPaneStyle { get; set; }
        public int SelectedTabIndex { get; set; }
    }

    /// <summary>An edge area of the host holding panes.</summary>
    public class DockAreaPane : DockableGroupPane
    {
        internal UltraDockManager OwnerManager;
        public DockAreaPane(DockedLocation location) { DockedLocation = location; }
        public DockAreaPane(DockedLocation location, Guid id) : this(location) { Key = id.ToString(); }
        public override UltraDockManager Manager => OwnerManager;
        public DockedLocation DockedLocation { get; set; }
        public Guid DockedBefore { get; set; }
    }

    /// <summary>A pane showing one control; it can be closed, shown, unpinned (then shown only while flown out) and pinned.</summary>
    public class DockableControlPane : DockablePaneBase
    {
        bool closed, pinned = true;
        internal bool FlownOut, Shown = true;
        public DockableControlPane() { }
        public DockableControlPane(Guid id, Guid parentId, int parentIndex, Guid floatingParentId, int floatingParentIndex) { Key = id.ToString(); }
        public DockableControlPane(string key, string text, Control control) { Key = key; Text = text; Control = control; }
        public Control Control { get; set; }
        public string TextTab { get; set; }
        public string ToolTipTab { get; set; }
        public string ToolTipCaption { get; set; }
        public Size FlyoutSize { get; set; }
        public Rectangle OriginalControlBounds { get; set; }
        public PaneSettings Settings { get; } = new PaneSettings();
        public DockAreaPane DockAreaPane { get { DockablePaneBase p = this; while (p != null && !(p is DockAreaPane)) p = p.Parent; return p as DockAreaPane; } }
        public override bool IsVisible => !closed && (pinned || FlownOut);
        public bool Closed
        {
            get => closed;
            set { if (closed == value) return; closed = value; Manager?.Arrange(); UltraDockManager.NotifyShown(Manager, this); }
        }
        public bool Pinned { get => pinned; set { pinned = value; FlownOut = false; Manager?.Arrange(); UltraDockManager.NotifyShown(Manager, this); } }
        public void Close() { Closed = true; }
        public void Show() { Closed = false; if (!pinned) Flyout(); }
        public void Pin() { Pinned = true; }
        public void Unpin() { Pinned = false; }
        public void Activate() { Show(); Control?.Focus(); }
        public void Flyout() { Flyout(true, true); }
        /// <summary>
        /// The animate argument is ignored, and a flown-out pane stays out until FlyIn, Pin or
        /// Close. In Infragistics it flies back in by itself once the pointer or focus leaves it,
        /// and animate decides whether it slides.
        /// </summary>
        public void Flyout(bool activatePane, bool animate) { if (closed) Closed = false; if (pinned) return; FlownOut = true; Manager?.Arrange(); UltraDockManager.NotifyShown(Manager, this); if (activatePane) Control?.Focus(); }
    }

    public class ControlPanesCollection : KeyedSubObjectsCollectionBase<DockableControlPane>
    {
        readonly UltraDockManager manager;
        internal ControlPanesCollection(UltraDockManager m) { manager = m; }
        public override DockableControlPane Add(DockableControlPane pane) { if (!Contains(pane)) base.Add(pane); if (pane.Parent == null) { if (manager.DockAreas.Count == 0) manager.DockAreas.Add(new DockAreaPane(DockedLocation.DockedRight)); manager.DockAreas[0].Panes.Add(pane); } return pane; }
    }

    public class DockAreasCollection : KeyedSubObjectsCollectionBase<DockAreaPane>
    {
        readonly UltraDockManager manager;
        internal DockAreasCollection(UltraDockManager m) { manager = m; }
        public override DockAreaPane Add(DockAreaPane area) { area.OwnerManager = manager; base.Add(area); manager.Arrange(); return area; }
        public override void Clear() { base.Clear(); manager.Arrange(); }
    }

    public class WindowDockingArea : Panel { }
    /// <summary>
    /// These are empty, zero-sized controls here. In Infragistics they hold the unpinned tabs and
    /// the flown-out pane; this stub puts unpinned tabs on a ToolStrip that Arrange builds.
    /// </summary>
    public class UnpinnedTabArea : Control { public UltraDockManager Owner { get; set; } public UnpinnedTabArea() { Size = Size.Empty; } }
    public class AutoHideControl : Control { public UltraDockManager Owner { get; set; } public AutoHideControl() { Size = Size.Empty; } }

    /// <summary>Docks the visible panes' controls in panels at the edges of the host control; unpinned panes get a button on the edge to fly them out.</summary>
    public class UltraDockManager : Component, ISupportInitialize
    {
        Control host;
        int suspend;
        readonly List<Control> built = new List<Control>();
        public UltraDockManager() { ControlPanes = new ControlPanesCollection(this); DockAreas = new DockAreasCollection(this); }
        public UltraDockManager(IContainer container) : this() { container?.Add(this); }
        public ControlPanesCollection ControlPanes { get; }
        public DockAreasCollection DockAreas { get; }
        public PaneSettings DefaultPaneSettings { get; } = new PaneSettings();
        public Control HostControl { get => host; set { host = value; Arrange(); } }
        /// <summary>
        /// AutoHideDelay, AnimationEnabled, CompressUnpinnedTabs, DragWindowStyle,
        /// UnpinnedTabHoverAction and the image sizes are only stored and change nothing here,
        /// unlike Infragistics, where they tune fly-out, dragging and tab drawing.
        /// </summary>
        public int AutoHideDelay { get; set; }
        public bool AnimationEnabled { get; set; }
        public bool CompressUnpinnedTabs { get; set; }
        public DragWindowStyle DragWindowStyle { get; set; }
        public bool ShowCloseButton { get; set; } = true;
        public UnpinnedTabHoverAction UnpinnedTabHoverAction { get; set; }
        public Size ImageSizeTab { get; set; }
        public Size ImageSizeCaption { get; set; }
        public event PaneDisplayedEventHandler PaneDisplayed;
        public event PaneHiddenEventHandler PaneHidden;
        internal void OnPaneDisplayed(DockableControlPane p) { PaneDisplayed?.Invoke(this, new PaneDisplayedEventArgs(p)); }
        internal void OnPaneHidden(DockableControlPane p) { PaneHidden?.Invoke(this, new PaneHiddenEventArgs(p)); }
        /// <summary>PaneDisplayed when a pane comes into view (shown pinned, or flown out), PaneHidden when it leaves it.</summary>
        internal void NotifyShown(DockableControlPane p) { if (p.Shown == p.IsVisible) return; p.Shown = p.IsVisible; if (p.Shown) OnPaneDisplayed(p); else OnPaneHidden(p); }
        internal static void NotifyShown(UltraDockManager m, DockableControlPane p) { if (m != null) m.NotifyShown(p); else p.Shown = p.IsVisible; }

        public void SuspendLayout() { suspend++; }
        public void ResumeLayout() { if (--suspend <= 0) { suspend = 0; Arrange(); } }
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }

        /// <summary>Flies in every flown-out pane (and, with animation or not, hides it again).</summary>
        public void FlyIn(bool animate) { var flown = AllPanes().Where(p => p.FlownOut).ToList(); foreach (var p in flown) p.FlownOut = false; Arrange(); foreach (var p in flown) NotifyShown(p); }
        public void HideAll() { SuspendLayout(); foreach (var p in AllPanes()) p.Closed = true; ResumeLayout(); }

        /// <summary>Reads the closed and pinned state of the panes saved as lines "key|closed|pinned" (other content is left alone).</summary>
        public void LoadFromBinary(string fileName)
        {
            if (!File.Exists(fileName)) return;
            SuspendLayout();
            try
            {
                foreach (var line in File.ReadAllLines(fileName))
                {
                    var parts = line.Split('|');
                    if (parts.Length != 3) continue;
                    var pane = AllPanes().FirstOrDefault(p => p.Key == parts[0]);
                    bool closed, pinned;
                    if (pane == null || !bool.TryParse(parts[1], out closed) || !bool.TryParse(parts[2], out pinned)) continue;
                    pane.Closed = closed; pane.Pinned = pinned;
                }
            }
            finally { ResumeLayout(); }
        }
        /// <summary>
        /// Saves only each pane's key, closed flag and pinned flag as text lines, unlike
        /// Infragistics, which saves the whole layout in binary form.
        /// </summary>
        public void SaveAsBinary(string fileName) { File.WriteAllLines(fileName, AllPanes().Select(p => p.Key + "|" + p.Closed + "|" + p.Pinned)); }

        IEnumerable<DockableControlPane> AllPanes() { return DockAreas.SelectMany(Flatten).Concat(ControlPanes).Distinct(); }
        static IEnumerable<DockableControlPane> Flatten(DockablePaneBase p)
        {
            if (p is DockableControlPane) return new[] { (DockableControlPane)p };
            return ((DockableGroupPane)p).Panes.SelectMany(Flatten);
        }

        internal void Arrange()
        {
            if (suspend > 0 || host == null) return;
            host.SuspendLayout();
            foreach (var c in built) { foreach (var pc in c.Controls.OfType<Control>().SelectMany(x => x.Controls.Cast<Control>()).ToList()) if (AllPanes().Any(p => p.Control == pc)) pc.Parent = null; host.Controls.Remove(c); }
            built.Clear();
            foreach (var area in DockAreas)
            {
                // Floating falls through to the right edge here, whereas Infragistics shows a
                // floating pane in a window of its own.
                var dock = area.DockedLocation == DockedLocation.DockedLeft ? DockStyle.Left : area.DockedLocation == DockedLocation.DockedTop ? DockStyle.Top : area.DockedLocation == DockedLocation.DockedBottom ? DockStyle.Bottom : DockStyle.Right;
                var panes = Flatten(area).ToList();
                foreach (var p in panes) if (p.Control != null) p.Control.Visible = p.IsVisible;
                var unpinned = panes.Where(p => !p.Pinned && !p.Closed && !p.FlownOut).ToList();
                if (unpinned.Count > 0)
                {
                    var strip = new ToolStrip { Dock = dock, GripStyle = ToolStripGripStyle.Hidden, LayoutStyle = dock == DockStyle.Left || dock == DockStyle.Right ? ToolStripLayoutStyle.VerticalStackWithOverflow : ToolStripLayoutStyle.HorizontalStackWithOverflow };
                    foreach (var p in unpinned) { var pane = p; strip.Items.Add(pane.TextTab ?? pane.Text ?? pane.Key, null, (s, e) => pane.Flyout()); }
                    Add(strip);
                }
                var shown = panes.Where(p => p.IsVisible).ToList();
                if (shown.Count == 0) continue;
                var sz = area.Size.IsEmpty ? shown[0].Size : area.Size;
                var panel = new Panel { Dock = dock, Width = sz.Width > 0 ? sz.Width : 220, Height = sz.Height > 0 ? sz.Height : 180 };
                var split = new Splitter { Dock = dock };
                // Several panes share the area: each gets its own size (else an even share), the last one the rest, with splitters between.
                bool vertical = dock == DockStyle.Left || dock == DockStyle.Right;
                // ChildPaneStyle and SelectedTabIndex are ignored, and every visible pane is
                // stacked, whereas Infragistics shows a TabGroup as tabs with only the selected
                // one visible.
                foreach (var p in shown.AsEnumerable().Reverse())
                {
                    var frame = PaneFrame(p, shown.Count);
                    if (shown.Count > 1 && p != shown[shown.Count - 1])
                    {
                        frame.Dock = vertical ? DockStyle.Top : DockStyle.Left;
                        if (vertical) frame.Height = p.Size.Height > 0 ? p.Size.Height : Math.Max(panel.Height, host.ClientSize.Height) / shown.Count;
                        else frame.Width = p.Size.Width > 0 ? p.Size.Width : Math.Max(panel.Width, host.ClientSize.Width) / shown.Count;
                    }
                    panel.Controls.Add(frame);
                    if (p != shown[0]) panel.Controls.Add(new Splitter { Dock = vertical ? DockStyle.Top : DockStyle.Left });
                }
                Add(split); Add(panel);
            }
            host.ResumeLayout(true);
        }
        void Add(Control c) { host.Controls.Add(c); built.Add(c); }

        Control PaneFrame(DockableControlPane p, int count)
        {
            var frame = new Panel { Dock = DockStyle.Fill };
            var caption = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden };
            caption.Items.Add(p.CaptionLabel = new ToolStripLabel(p.Text ?? p.Key));
            // The close button is added for every pane whatever ShowCloseButton or AllowClose say,
            // whereas Infragistics leaves it out when they turn it off.
            var close = new ToolStripButton("x") { Alignment = ToolStripItemAlignment.Right };
            close.Click += (s, e) => p.Close();
            var pin = new ToolStripButton(p.Pinned ? "unpin" : "pin") { Alignment = ToolStripItemAlignment.Right };
            pin.Click += (s, e) => p.Pinned = !p.Pinned;
            caption.Items.Add(close); caption.Items.Add(pin);
            if (p.Control != null) { p.Control.Dock = DockStyle.Fill; p.Control.Visible = true; frame.Controls.Add(p.Control); }
            frame.Controls.Add(caption);
            return frame;
        }
    }
}
