// Stand-in for Infragistics UltraWinTree and UltraWinListView (over TreeView and ListView): written from this project's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public enum ShowExpansionIndicator { Default, Always, Never, CheckOnExpand, CheckOnDisplay }
    public enum SortType { Default, None, Ascending, Descending }
    public enum SelectType { Default, None, Single, SingleAutoDrag, Extended, ExtendedAutoDrag }

    public class Override
    {
        /// <summary>
        /// These three settings are stored but never read, so selection, sorting and expansion
        /// indicators stay as the TreeView defaults. In Infragistics they change how the tree
        /// behaves and looks.
        /// </summary>
        public SelectType SelectionType { get; set; }
        public ShowExpansionIndicator ShowExpansionIndicator { get; set; }
        public SortType Sort { get; set; }
    }

    public class ExpansionIndicatorUIElement : UIElement { public ExpansionIndicatorUIElement(UIElement parent, UltraTreeNode node) : base(parent, node) { } }
    public class NodeClientAreaUIElement : UIElement { public NodeClientAreaUIElement(UIElement parent, UltraTreeNode node) : base(parent, node) { } }

    /// <summary>A node; Key is its name.</summary>
    public class UltraTreeNode : TreeNode
    {
        public UltraTreeNode() { }
        public UltraTreeNode(string key) { Name = key; }
        public UltraTreeNode(string key, string text) : base(text) { Name = key; }
        public string Key { get => Name; set => Name = value; }
        public List<object> LeftImages { get; } = new List<object>();
        public bool Selected { get => IsSelected; set { if (value && TreeView != null) TreeView.SelectedNode = this; } }
        public bool Expanded { get => IsExpanded; set { if (value) Expand(); else Collapse(); } }
        public new UltraTreeNode Parent => base.Parent as UltraTreeNode;
        public new TreeNodesCollection Nodes => new TreeNodesCollection(base.Nodes);
    }

    public class SelectedNodesCollection : IEnumerable<UltraTreeNode>
    {
        readonly List<UltraTreeNode> list;
        internal SelectedNodesCollection(IEnumerable<UltraTreeNode> nodes) { list = nodes.ToList(); }
        public int Count => list.Count;
        public UltraTreeNode this[int index] => list[index];
        public IEnumerator<UltraTreeNode> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>A tree's root nodes or a node's children; a key finds the node anywhere below them (keys are unique in a tree), else null.</summary>
    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        readonly TreeNodeCollection nodes;
        internal TreeNodesCollection(TreeNodeCollection nodes) { this.nodes = nodes; }
        public int Count => nodes.Count;
        public UltraTreeNode this[int index] => nodes[index] as UltraTreeNode;
        public UltraTreeNode this[string key] => nodes.Find(key, true).OfType<UltraTreeNode>().FirstOrDefault();
        public void AddRange(UltraTreeNode[] range) { nodes.AddRange(range); }
        public UltraTreeNode Add(UltraTreeNode node) { nodes.Add(node); return node; }
        public void Clear() { nodes.Clear(); }
        public static implicit operator TreeNodeCollection(TreeNodesCollection c) { return c.nodes; }
        public IEnumerator<UltraTreeNode> GetEnumerator() { return nodes.OfType<UltraTreeNode>().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class SelectEventArgs : EventArgs
    {
        public SelectEventArgs(SelectedNodesCollection newSelections) { NewSelections = newSelections; }
        public SelectedNodesCollection NewSelections { get; }
    }
    public delegate void SelectEventHandler(object sender, SelectEventArgs e);

    /// <summary>A tree; AfterSelect reports the newly selected nodes.</summary>
    public class UltraTree : TreeView, ISupportInitialize
    {
        public UltraTree() { UIElement = new UIElement(this, HitTestElement); HideSelection = false; }
        public Override Override { get; set; } = new Override();
        public UIElement UIElement { get; }
        public new event SelectEventHandler AfterSelect;
        /// <summary>
        /// SelectedNodes holds at most one node, the TreeView's SelectedNode, whatever
        /// Override.SelectionType says. In Infragistics, an Extended selection type lets this
        /// collection hold many nodes.
        /// </summary>
        public SelectedNodesCollection SelectedNodes => new SelectedNodesCollection(SelectedNode is UltraTreeNode ? new[] { (UltraTreeNode)SelectedNode } : new UltraTreeNode[0]);
        /// <summary>
        /// Setting ActiveNode here moves the selection and raises AfterSelect. In Infragistics, the
        /// active node and the selected nodes are tracked separately.
        /// </summary>
        public UltraTreeNode ActiveNode { get => SelectedNode as UltraTreeNode; set => SelectedNode = value; }
        public UltraTreeNode GetNodeByKey(string key) { return Nodes[key]; }
        public new TreeNodesCollection Nodes => new TreeNodesCollection(base.Nodes);
        protected override void OnAfterSelect(TreeViewEventArgs e) { base.OnAfterSelect(e); AfterSelect?.Invoke(this, new SelectEventArgs(SelectedNodes)); }
        UIElement HitTestElement(Point p)
        {
            var h = HitTest(p);
            var node = h.Node as UltraTreeNode;
            if (node == null) return null;
            if (h.Location == TreeViewHitTestLocations.PlusMinus) return new ExpansionIndicatorUIElement(UIElement, node);
            var area = new NodeClientAreaUIElement(UIElement, node) { Rect = node.Bounds };
            return new UIElement(area, node) { Rect = node.Bounds };
        }
        public void BeginInit() { BeginUpdate(); }
        public void EndInit() { EndUpdate(); }
    }
}

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle { List, Details, Icons, Tiles, Thumbnails }
    public enum CheckBoxStyle { None, CheckBox, TriStateCheckBox, RadioButton }
    public enum ItemTipStyle { Default, None, Show, AlwaysShowMultiLine }

    public class ViewSettingsList
    {
        readonly UltraListView owner;
        internal ViewSettingsList(UltraListView owner) { this.owner = owner; }
        /// <summary>
        /// ImageSize and MultiColumn are kept only as values and do not change how the list is
        /// drawn, unlike in Infragistics.
        /// </summary>
        public Size ImageSize { get; set; } = new Size(16, 16);
        public CheckBoxStyle CheckBoxStyle { get => owner.CheckBoxes ? CheckBoxStyle.CheckBox : CheckBoxStyle.None; set => owner.CheckBoxes = value != CheckBoxStyle.None; }
        public bool MultiColumn { get; set; }
    }
    public class ItemSettings { public ItemTipStyle TipStyle { get; set; } }

    public class UltraListViewItem : ListViewItem
    {
        public UltraListViewItem() { }
        public UltraListViewItem(string key, object value) : base(Convert.ToString(value)) { Name = key; Value = value; }
        public string Key { get => Name; set => Name = value; }
        public object Value { get; set; }
        /// <summary>
        /// CheckState has only two states in this stub. Setting Indeterminate checks the item, and
        /// reading it back gives Checked. In Infragistics, a tri-state check box keeps
        /// Indeterminate.
        /// </summary>
        public CheckState CheckState { get => Checked ? CheckState.Checked : CheckState.Unchecked; set => Checked = value != CheckState.Unchecked; }
    }

    public class UltraListViewItemsCollection : IEnumerable<UltraListViewItem>
    {
        readonly UltraListView owner;
        internal UltraListViewItemsCollection(UltraListView owner) { this.owner = owner; }
        ListView.ListViewItemCollection Base => ((ListView)owner).Items;
        public int Count => Base.Count;
        public UltraListViewItem this[int index] => (UltraListViewItem)Base[index];
        public UltraListViewItem this[string key] => (UltraListViewItem)Base[key];
        public UltraListViewItem Add(string key, object value) { var i = new UltraListViewItem(key, value); Base.Add(i); return i; }
        public UltraListViewItem Add(UltraListViewItem item) { Base.Add(item); return item; }
        public void Remove(UltraListViewItem item) { Base.Remove(item); }
        public void Clear() { Base.Clear(); }
        public IEnumerator<UltraListViewItem> GetEnumerator() { return Base.OfType<UltraListViewItem>().ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class ItemCheckStateChangedEventArgs : EventArgs { public ItemCheckStateChangedEventArgs(UltraListViewItem item) { Item = item; } public UltraListViewItem Item { get; } }
    public class ItemCheckStateChangingEventArgs : CancelEventArgs { public ItemCheckStateChangingEventArgs(UltraListViewItem item, CheckState newState) { Item = item; NewValue = newState; } public UltraListViewItem Item { get; } public CheckState NewValue { get; } }
    public class ItemActivatingEventArgs : CancelEventArgs { public ItemActivatingEventArgs(UltraListViewItem item) { Item = item; } public UltraListViewItem Item { get; } }
    public class ToolTipDisplayingEventArgs : CancelEventArgs { public ToolTipDisplayingEventArgs(UltraListViewItem item) { Item = item; } public UltraListViewItem Item { get; } public string ToolTipText { get; set; } }
    public delegate void ItemCheckStateChangedEventHandler(object sender, ItemCheckStateChangedEventArgs e);
    public delegate void ItemCheckStateChangingEventHandler(object sender, ItemCheckStateChangingEventArgs e);
    public delegate void ItemActivatingEventHandler(object sender, ItemActivatingEventArgs e);
    public delegate void ToolTipDisplayingEventHandler(object sender, ToolTipDisplayingEventArgs e);

    /// <summary>The check box of an item.</summary>
    public class UltraListViewItemCheckBoxUIElement : UIElement { public UltraListViewItemCheckBoxUIElement(UIElement parent) : base(parent) { } }

    /// <summary>A list of items with check boxes; tips come from ToolTipDisplaying.</summary>
    public class UltraListView : ListView, ISupportInitialize
    {
        readonly System.Windows.Forms.ToolTip tip = new System.Windows.Forms.ToolTip();
        public UltraListView()
        {
            ViewSettingsList = new ViewSettingsList(this);
            Items = new UltraListViewItemsCollection(this);
            UIElement = new UIElement(this, p => { var h = HitTest(p); if (h.Item == null) return null; var row = new UIElement(UIElement, h.Item); return h.Location == ListViewHitTestLocations.StateImage ? new UltraListViewItemCheckBoxUIElement(row) : row; });
            base.View = System.Windows.Forms.View.Details;
            HeaderStyle = ColumnHeaderStyle.None;
            Columns.Add("", -2);
            FullRowSelect = true;
        }
        public ViewSettingsList ViewSettingsList { get; }
        public ItemSettings ItemSettings { get; } = new ItemSettings();
        public new UltraListViewItemsCollection Items { get; }
        public UIElement UIElement { get; }
        /// <summary>
        /// Reading View gives back only List or Details. After setting Icons or Tiles, it reads
        /// Details, and Thumbnails is shown as Details. In Infragistics, the property returns the
        /// style that was set.
        /// </summary>
        public new UltraListViewStyle View { get => base.View == System.Windows.Forms.View.List ? UltraListViewStyle.List : UltraListViewStyle.Details; set => base.View = value == UltraListViewStyle.List ? System.Windows.Forms.View.List : value == UltraListViewStyle.Tiles ? System.Windows.Forms.View.Tile : value == UltraListViewStyle.Icons ? System.Windows.Forms.View.LargeIcon : System.Windows.Forms.View.Details; }
        public UltraListViewItem ActiveItem { get => FocusedItem as UltraListViewItem; set => FocusedItem = value; }
        public event ItemCheckStateChangedEventHandler ItemCheckStateChanged;
        public event ItemCheckStateChangingEventHandler ItemCheckStateChanging;
        public event ItemActivatingEventHandler ItemActivating;
        public event ToolTipDisplayingEventHandler ToolTipDisplaying;

        protected override void OnItemCheck(ItemCheckEventArgs ice)
        {
            base.OnItemCheck(ice);
            var item = base.Items[ice.Index] as UltraListViewItem;
            var e = new ItemCheckStateChangingEventArgs(item, ice.NewValue);
            ItemCheckStateChanging?.Invoke(this, e);
            if (e.Cancel) ice.NewValue = ice.CurrentValue;
        }
        protected override void OnItemChecked(ItemCheckedEventArgs e) { base.OnItemChecked(e); ItemCheckStateChanged?.Invoke(this, new ItemCheckStateChangedEventArgs(e.Item as UltraListViewItem)); }
        protected override void OnItemActivate(EventArgs e) { base.OnItemActivate(e); ItemActivating?.Invoke(this, new ItemActivatingEventArgs(FocusedItem as UltraListViewItem)); }
        protected override void OnMouseMove(MouseEventArgs e) { UIElement.LastElementEntered = UIElement.ElementFromPoint(e.Location); base.OnMouseMove(e); }
        protected override void OnItemMouseHover(ListViewItemMouseHoverEventArgs e)
        {
            base.OnItemMouseHover(e);
            var a = new ToolTipDisplayingEventArgs(e.Item as UltraListViewItem) { ToolTipText = e.Item.Text };
            ToolTipDisplaying?.Invoke(this, a);
            if (!a.Cancel && !string.IsNullOrEmpty(a.ToolTipText)) { var p = PointToClient(MousePosition); tip.Show(a.ToolTipText, this, p.X + 12, p.Y + 12, 4000); }
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (Columns.Count > 0) Columns[0].Width = ClientSize.Width - 4; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinScrollBar
{
    public class ScrollBarLook
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance ButtonAppearance { get; set; } = new Appearance();
        public Appearance TrackAppearance { get; set; } = new Appearance();
    }
}

namespace Infragistics.Win.AppStyling
{
    public enum RoleState { Normal, HotTracked, Pressed, Selected, Focused, Disabled, Active }

    /// <summary>The application's style library (appearance only): Reset drops it.</summary>
    public static class StyleManager
    {
        internal static ApplicationStyleLibrary Current;
        public static void Reset() { Current = null; }
        public static void Reset(object library) { Current = library as ApplicationStyleLibrary; }
    }
    public class AppearanceSettings { public Appearance Appearance { get; set; } = new Appearance(); }
    public class StateSettings : AppearanceSettings { }
    public class StateSettingsCollection
    {
        readonly Dictionary<RoleState, StateSettings> states = new Dictionary<RoleState, StateSettings>();
        public bool Exists(RoleState state) { return states.ContainsKey(state); }
        public StateSettings this[RoleState state] => states[state];
        public StateSettings Add(RoleState state) { return states[state] = new StateSettings(); }
    }
    public class StyleSettings { public StateSettingsCollection States { get; } = new StateSettingsCollection(); }
    public class RoleStylesCollection
    {
        readonly Dictionary<string, StyleSettings> roles = new Dictionary<string, StyleSettings>(StringComparer.OrdinalIgnoreCase);
        public StyleSettings GetStyle(string role, bool createIfNotExists)
        {
            StyleSettings s;
            if (!roles.TryGetValue(role, out s) && createIfNotExists) roles[role] = s = new StyleSettings();
            return s;
        }
    }
    public class StyleSetSettings { internal StyleSetSettings(string key) { Key = key; } public string Key { get; } public RoleStylesCollection RoleStyles { get; } = new RoleStylesCollection(); }
    public class StyleSetsCollection : Infragistics.Shared.KeyedSubObjectsCollectionBase<StyleSetSettings>
    {
        protected override string KeyOf(StyleSetSettings item) { return item.Key; }
        public StyleSetSettings Add(string key) { return Add(new StyleSetSettings(key)); }
    }
    /// <summary>A style library: its style sets (read from a stream they are not: the format is the vendor's; the library stays empty).</summary>
    public class ApplicationStyleLibrary
    {
        public StyleSetsCollection StyleSets { get; } = new StyleSetsCollection();
        public string DefaultStyleSet { get; set; }
        public bool Load(System.IO.Stream stream) { return false; }
        public bool Load(string fileName) { return false; }
        public void UpdateStyleManager() { StyleManager.Current = this; }
    }
}

namespace Infragistics.Win.AppStyling.Runtime
{
    /// <summary>Lets the user restyle the application at run time (appearance only).</summary>
    public class AppStylistRuntime : Component { public bool Enabled { get; set; } }
}
