/*
 * Wraps one Details-view UltraListView as a check-box list: the constructor configures the inner
 * list, Items and the two check-state events pass straight through to it, and the handlers shape
 * its behaviour. Activation is cancelled and the active item is cleared on load, so clicks only
 * change check state. A row click toggles the check when ToggleCheckOnRowClick is on, and an
 * item's tooltip comes from its string Tag.
 */
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinListView;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TalriTia.Infragistics.Win.UltraListView
{
    public partial class ListBoxCheckEditor : UserControl
    {
        public ListBoxCheckEditor()
        {
            InitializeComponent();

            this.ultraListView1.View = UltraListViewStyle.Details;

            this.ultraListView1.ViewSettingsList.CheckBoxStyle = CheckBoxStyle.CheckBox;

            this.ShowIcons = false;

            // DefaultValue only informs the designer, and an auto-property starts false, so the
            // constructor sets it true to match.
            this.ToggleCheckOnRowClick = true;

            this.ultraListView1.ViewSettingsList.MultiColumn = false;

            // The tooltip text itself is chosen per item in ultraListView1_ToolTipDisplaying.
            this.ultraListView1.ItemSettings.TipStyle = ItemTipStyle.AlwaysShowMultiLine;
        }

        public bool ShowIcons
        {
            get
            {
                // Any non-empty image size reads as true, not only the 16x16 the setter uses.
                return this.ultraListView1.ViewSettingsList.ImageSize != Size.Empty;
            }
            set
            {
                if (value)
                {
                    this.ultraListView1.ViewSettingsList.ImageSize = new Size(16, 16);
                }
                else
                {
                    this.ultraListView1.ViewSettingsList.ImageSize = Size.Empty;
                }
            }
        }

        public UltraListViewItemsCollection Items
        {
            get
            {
                return this.ultraListView1.Items;
            }
        }

        /// <summary>
        /// Subscriptions go straight to the inner list's event, so this control keeps no handler
        /// list of its own.
        /// </summary>
        public event ItemCheckStateChangedEventHandler ItemCheckStateChanged
        {
            add
            {
                this.ultraListView1.ItemCheckStateChanged += value;
            }
            remove
            {
                this.ultraListView1.ItemCheckStateChanged -= value;
            }
        }

        public event ItemCheckStateChangingEventHandler ItemCheckStateChanging
        {
            add
            {
                this.ultraListView1.ItemCheckStateChanging += value;
            }
            remove
            {
                this.ultraListView1.ItemCheckStateChanging -= value;
            }
        }
        [DefaultValue(true)]
        public bool ToggleCheckOnRowClick { get; set; }

        /// <summary>
        /// Every item ends Unchecked, Indeterminate ones included.
        /// </summary>
        public void ClearCheckboxes()
        {
            foreach (var item in this.ultraListView1.Items)
            {
                item.CheckState = CheckState.Unchecked;
            }
        }

        private void ultraListView1_ItemActivating(object sender, ItemActivatingEventArgs e)
        {
            // Cancelling each activation keeps the list from making a clicked item its active
            // item.
            e.Cancel = true;
        }

        private void ultraListView1_ToolTipDisplaying(object sender, ToolTipDisplayingEventArgs e)
        {
            // Only a string Tag becomes the tooltip text; any other Tag, or none, cancels the
            // tooltip for that item.
            if (e.Item.Tag != null && e.Item.Tag is string)
            {
                e.ToolTipText = e.Item.Tag.ToString();
            }
            else
            {
                e.Cancel = true;
            }
        }

        private void ListBoxCheckEditor_Load(object sender, EventArgs e)
        {
            // Clears any item the list made active while loading, so no item starts active.
            ultraListView1.ActiveItem = null;
        }

        /// <summary>
        /// A click anywhere on an item's row but its check box (which toggles itself) toggles it,
        /// and Indeterminate goes to Unchecked. The item is found from the last element entered,
        /// not from e.Location.
        /// </summary>
        private void ultraListView1_MouseClick(object sender, MouseEventArgs e)
        {
            if (!this.ToggleCheckOnRowClick)
            {
                return;
            }

            UIElement lastEnteredElem = ultraListView1.UIElement.LastElementEntered;

            // An element nested inside the check box also counts, because GetAncestor finds the
            // check-box element above it; toggling here as well would undo the box's own toggle.
            if (lastEnteredElem == null
                || lastEnteredElem is UltraListViewItemCheckBoxUIElement
                || lastEnteredElem.GetAncestor(typeof(UltraListViewItemCheckBoxUIElement)) != null)
            {
                return;
            }

            // GetContext gives null when the element belongs to no item, and then nothing changes.
            var item = lastEnteredElem.GetContext(typeof(UltraListViewItem)) as UltraListViewItem;

            if (item != null)
            {
                if (item.CheckState == CheckState.Unchecked)
                {
                    item.CheckState = CheckState.Checked;
                }
                else
                {
                    item.CheckState = CheckState.Unchecked;
                }
            }
        }


    }
}
