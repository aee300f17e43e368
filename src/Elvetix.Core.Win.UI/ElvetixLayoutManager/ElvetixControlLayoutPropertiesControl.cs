/*
 * Binds a panel of editors to one layout element: parent container, anchor, position, size,
 * visibility, tab stop and tab index. Assigning ElvetixControl loads the editors from the
 * element's base control while the initializing flag is raised, then subscribes to that control's
 * Move, Resize and Disposed events. A user edit raises ValueChanged, and
 * PropertyControl_ValueChanged picks the target property by sender and writes it to the element.
 * Move and Resize copy the new bounds back into the editors under the same flag, so nothing
 * echoes. The anchor combo settles its None rules before forwarding, and the Actions drop down
 * asks the layout manager's picker to bring the element to the front or send it to the back.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Elvetix.Resources.Core;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Property panel for one layout element. Editor changes are written to the element, and the
    /// element's Move and Resize events are written back to the editors.
    /// </summary>
    public class ElvetixControlLayoutPropertiesControl : UserControl
    {
        /// <summary>
        /// Starts true so that values placed into the editors during construction are not pushed to
        /// an element. It is cleared only after a ElvetixControl has been assigned and loaded.
        /// </summary>
        private bool _bInitializingPropertyControls = true;

        // Private vars

        private ElvetixControlBase _elvetixControl;
        /// <summary>
        /// Popup menu for the two ordering tools. It is registered with the toolbars manager and
        /// opened through btnActions.
        /// </summary>
        private PopupMenuTool _actionsPopupMenu;
        /// <summary>
        /// Kept as fields so the click handler can compare keys and InitResourceStrings can replace
        /// the captions.
        /// </summary>
        private ButtonTool bringToFrontTool;
        private ButtonTool sendToBackTool;

        /// <summary>
        /// Order matters here: designer controls are created first, then the value lists are filled
        /// and handlers attached, then the tools are built, the parent list is filled and the
        /// captions are localized. No element exists yet, so any ValueChanged raised while the
        /// lists are built returns early.
        /// </summary>
        public ElvetixControlLayoutPropertiesControl()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();

            // The captions are separate label controls in the table, so each editor gets its own
            // accessible name for screen readers.
            cboParent.AccessibleName = "Parent Controls";
            cboAnchor.AccessibleName = "Anchor";
            neX.AccessibleName = "X Position";
            neY.AccessibleName = "Y Position";
            neWidth.AccessibleName = "Width";
            neHeight.AccessibleName = "Height";
            cboVisible.AccessibleName = "Visible";
            cboTabStop.AccessibleName = "Tab Stop Enabled";
            neTabIndex.AccessibleName = "Tab Index";

            // The booleans themselves are stored as the data values, because the change handler
            // casts Value straight to bool.
            cboVisible.ValueList.ValueListItems.Add(true, "True");
            cboVisible.ValueList.ValueListItems.Add(false, "False");

            // Limits the user to the listed values so that the bool cast in the change handler
            // always has a listed item.
            cboTabStop.DropDownStyle = DropDownStyle.DropDownList;
            cboTabStop.ValueList.ValueListItems.Add(true, "True");
            cboTabStop.ValueList.ValueListItems.Add(false, "False");

            // Property handlers
            neHeight.ValueChanged += PropertyControl_ValueChanged;
            // All eight editors share one handler that branches on sender. A new editor needs a
            // subscription here, a branch in that handler and an unsubscription in
            // CleanupResources.
            neWidth.ValueChanged += PropertyControl_ValueChanged;
            neX.ValueChanged += PropertyControl_ValueChanged;
            neY.ValueChanged += PropertyControl_ValueChanged;
            cboParent.ValueChanged += PropertyControl_ValueChanged;
            cboVisible.ValueChanged += PropertyControl_ValueChanged;
            cboTabStop.ValueChanged += PropertyControl_ValueChanged;
            neTabIndex.ValueChanged += PropertyControl_ValueChanged;

            // Makes cboAnchor a multi-select checked list, so several sides can be checked at
            // once.
            cboAnchor.CheckedListSettings.CheckBoxStyle = CheckStyle.CheckBox;
            // Value becomes the list of checked items. Reading the anchor goes through the item
            // check states instead.
            cboAnchor.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;
            // The whole item is the check area, so clicking an item's text toggles it as well as
            // its box.
            cboAnchor.CheckedListSettings.ItemCheckArea = ItemCheckArea.Item;
            // Each item holds one AnchorStyles flag as its data value. The getter ORs them and the
            // setter tests each one against the target, so every item must stay a single flag.
            cboAnchor.ValueList.ValueListItems.Add(AnchorStyles.None, "None");
            cboAnchor.ValueList.ValueListItems.Add(AnchorStyles.Top, "Top");
            cboAnchor.ValueList.ValueListItems.Add(AnchorStyles.Left, "Left");
            cboAnchor.ValueList.ValueListItems.Add(AnchorStyles.Bottom, "Bottom");
            cboAnchor.ValueList.ValueListItems.Add(AnchorStyles.Right, "Right");
            // Both are set before the ValueChanged handler is attached, so this initial state runs
            // no exclusivity rules.
            _previousAnchorStyle = AnchorStyles.None;
            ControlAnchor = AnchorStyles.None;
            cboAnchor.ValueChanged += cboAnchor_ValueChanged;

            // Actions menu
            _actionsPopupMenu = new PopupMenuTool("Actions");
            ultraToolbarsManager1.Tools.Add(_actionsPopupMenu);
            bringToFrontTool = new ButtonTool("BringToFront");
            bringToFrontTool.SharedProps.Caption = "Bring to Front";
            bringToFrontTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.BringForward_16x16;
            sendToBackTool = new ButtonTool("SendToBack");
            sendToBackTool.SharedProps.Caption = "Send to Back";
            sendToBackTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.SendBackward_16x16;
            // The buttons are registered as root tools before AddTool below refers to them by key.
            ultraToolbarsManager1.Tools.AddRange(new ToolBase[] { bringToFrontTool, sendToBackTool });
            // The menu holds instances keyed to the root tools, so captions set through
            // SharedProps also appear in the menu.
            _actionsPopupMenu.Tools.AddTool(bringToFrontTool.Key);
            _actionsPopupMenu.Tools.AddTool(sendToBackTool.Key);
            // Clicks on the menu items arrive through ultraToolbarsManager1_ToolClick.
            btnActions.PopupItem = _actionsPopupMenu;

            // Builds the parent list once at construction. Containers added to the layout manager
            // later do not appear unless this runs again.
            RefreshLayoutManager();

            // Runs after the tools are created, so the captions set above are replaced by the
            // resource lookups.
            InitResourceStrings();
        }

        /// <summary>
        /// Replaces the designer captions with localized text. Most labels get a trailing colon;
        /// the Parent label and the Actions button do not.
        /// </summary>
        private void InitResourceStrings()
        {
            // Each lookup passes the English caption as its key.
            ResourceValuesContext ctx = ResourceValuesContext.Instance;
            bringToFrontTool.SharedProps.Caption = ctx.GetStringBestGuess("Bring to Front");
            sendToBackTool.SharedProps.Caption = ctx.GetStringBestGuess("Send to Back");
            // The colon is appended after the lookup, so the localized string itself does not need
            // one.
            lblMisc.Text = ctx.GetStringBestGuess("Misc") + ":";
            lblLocation.Text = ctx.GetStringBestGuess("Location") + ":";
            lblParent.Text = ctx.GetStringBestGuess("Parent");
            lblAnchor.Text = ctx.GetStringBestGuess("Anchor") + ":";
            lblHeight.Text = ctx.GetStringBestGuess("Height") + ":";
            lblWidth.Text = ctx.GetStringBestGuess("Width") + ":";
            lblSize.Text = ctx.GetStringBestGuess("Size") + ":";
            lblX.Text = ctx.GetStringBestGuess("X") + ":";
            lblY.Text = ctx.GetStringBestGuess("Y") + ":";
            lblVisible.Text = ctx.GetStringBestGuess("Visible") + ":";
            btnActions.Text = ctx.GetStringBestGuess("Actions");
            lblTabStop.Text = ctx.GetStringBestGuess("Tab Stop") + ":";
            lblTabIndex.Text = ctx.GetStringBestGuess("Tab Index") + ":";
        }

        /// <summary>
        /// Unhooks from the element and the editors so that neither keeps this panel alive or calls
        /// into it after disposal.
        /// </summary>
        private void CleanupResources()
        {
            // Element handlers are removed first, while ElvetixControl still refers to the element
            // being watched.
            RemoveControlHandlers();
            neHeight.ValueChanged -= PropertyControl_ValueChanged;
            neWidth.ValueChanged -= PropertyControl_ValueChanged;
            neX.ValueChanged -= PropertyControl_ValueChanged;
            neY.ValueChanged -= PropertyControl_ValueChanged;
            cboParent.ValueChanged -= PropertyControl_ValueChanged;
            cboVisible.ValueChanged -= PropertyControl_ValueChanged;
            cboTabStop.ValueChanged -= PropertyControl_ValueChanged;
            neTabIndex.ValueChanged -= PropertyControl_ValueChanged;
            // cboAnchor has its own handler, so it is unsubscribed separately.
            cboAnchor.ValueChanged -= cboAnchor_ValueChanged;
        }

        /// <summary>
        /// Gets the selected anchor style from the drop down.
        /// </summary>
        private AnchorStyles ControlAnchor
        {
            // Combines the checked items with bitwise OR. A checked None adds nothing, so None
            // alone gives AnchorStyles.None.
            get
            {
                // For example, with Top and Right checked the loop returns Top|Right. With nothing
                // checked it returns None.
                var anchor = AnchorStyles.None;
                foreach (ValueListItem item in cboAnchor.ValueList.ValueListItems)
                {
                    if (item.CheckState == CheckState.Checked)
                    {
                        anchor |= (AnchorStyles)item.DataValue;
                    }
                }
                return anchor;
            }
            // Checks each side item whose flag is fully contained in value. For example, Top|Left
            // checks Top and Left. The None item is checked only when value is exactly None; it
            // then clears every item and stops.
            set
            {
                foreach (ValueListItem item in cboAnchor.ValueList.ValueListItems)
                {
                    // Each item is unchecked as it is visited, so a check left from the previous
                    // element's anchor never survives.
                    item.CheckState = CheckState.Unchecked;
                    var anchor = (AnchorStyles)item.DataValue;
                    if (anchor == AnchorStyles.None)
                    {
                        // None was added first, so it is met first. For any non-None value it is
                        // skipped and stays unchecked.
                        if (value != AnchorStyles.None)
                            continue;
                        // SetCheckState clears the whole list, not only the items already visited,
                        // before None alone is checked.
                        cboAnchor.ValueList.SetCheckState(CheckState.Unchecked);
                        item.CheckState = CheckState.Checked;
                        break;
                    }

                    // Example: for value Top|Bottom, the Left item gives (Top|Bottom) & Left =
                    // None, which is not Left, so Left stays unchecked.
                    if ((value & anchor) == anchor)
                        item.CheckState = CheckState.Checked;
                }
            }
        }

        /// <summary>
        /// Handler for cboAnchor.ValueChanged event.
        /// This method ensures that ValueListItem equaling AnchorStyle.None
        /// is never checked with other ValueListItems that aren't AnchorStyle.None.
        /// </summary>
        private bool _bAnchorStyleChanging;
        /// <summary>
        /// Holds the anchor recorded when a side was last set. It starts as None, so the first side
        /// the user checks is treated as a fresh pick and the stale None check is removed.
        /// </summary>
        private AnchorStyles _previousAnchorStyle;
        /// <summary>
        /// Keeps the None item exclusive. Checking any side clears None, and clearing every side
        /// re-checks None.
        /// </summary>
        private void cboAnchor_ValueChanged(object sender, EventArgs e)
        {
            // Changing CheckState below raises ValueChanged again. This guard stops that nested
            // call from running the rules a second time.
            if (_bAnchorStyleChanging)
                return;

            // Raised before any CheckState change and lowered only after the forward to
            // PropertyControl_ValueChanged, so every nested change meets the guard.
            _bAnchorStyleChanging = true;

            // A non-None result means at least one side item is checked, because None contributes
            // zero to the combined value.
            if (ControlAnchor != AnchorStyles.None)
            {
                // The previous value was None, so the user just checked a side. Only the stale
                // None check needs removing.
                if (_previousAnchorStyle == AnchorStyles.None)
                {
                    // If previous value was None and current value is not zero, 
                    // deselect None check box
                    DeselectMatchOption(AnchorStyles.None);
                }
                else
                {
                    // The previous value already had sides, so a checked None means the user just
                    // picked None. All sides are cleared so that None stands alone.
                    var noneMatch = GetMatchOptionValueListItem(AnchorStyles.None);
                    // Example: the previous value was Top and the user checks None. The combined
                    // value is still Top, so this branch runs, Top is unchecked and None stands
                    // alone. The value forwarded to the element is then None.
                    if (noneMatch != null && noneMatch.CheckState == CheckState.Checked)
                    {
                        // New selection was one of the other checkboxes and None was previously selected so deselect all other ones
                        foreach (ValueListItem item in cboAnchor.ValueList.ValueListItems)
                        {
                            if (item != noneMatch)
                                item.CheckState = CheckState.Unchecked;
                        }
                    }
                }
                // Stored only when some side is set, so _previousAnchorStyle is never None after
                // the first side is picked.
                _previousAnchorStyle = ControlAnchor;
            }
            else
            {
                // select None
                GetMatchOptionValueListItem(AnchorStyles.None).CheckState = CheckState.Checked;
            }
            
            // cboAnchor is not subscribed to PropertyControl_ValueChanged, so the change is
            // forwarded here after the check states are settled.
            PropertyControl_ValueChanged(cboAnchor, EventArgs.Empty);
            _bAnchorStyleChanging = false;
        }

        /// <summary>
        /// Unchecks the item that holds exactly op. Does nothing when no item matches.
        /// </summary>
        private void DeselectMatchOption(AnchorStyles op)
        {
            var item = GetMatchOptionValueListItem(op);
            if (item != null)
                item.CheckState = CheckState.Unchecked;
        }

        /// <summary>
        /// Returns null when no item holds that exact value. Combined flags never match, since the
        /// items hold single flags.
        /// </summary>
        private ValueListItem GetMatchOptionValueListItem(AnchorStyles anchor)
        {
            // Scans the list in order, and the first item whose value equals the argument is
            // returned.
            foreach (ValueListItem item in cboAnchor.ValueList.ValueListItems)
            {
                if ((AnchorStyles)item.DataValue == anchor)
                    return item;
            }
            return null;
        }

        /// <summary>
        /// Clears the parent list first, so repeated calls do not duplicate containers.
        /// </summary>
        private void RefreshLayoutManager()
        {
            cboParent.ValueList.ValueListItems.Clear();
            // Each container ID is stored as the data value. The parent handler casts Value back
            // to ElvetixControlContainerID.
            foreach (ElvetixControlContainer container in ElvetixLayoutManager.Containers)
            {
                cboParent.ValueList.ValueListItems.Add(container.ID, container.FriendlyName);
            }
        }

        /// <summary>
        /// Hidden from designer serialization, so the forms designer never writes an assignment of
        /// this property into generated code.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ElvetixControlBase ElvetixControl
        {
            get
            {
                return _elvetixControl;
            }
            set
            {
                // A null element is rejected because every editor handler dereferences
                // ElvetixControl without a check.
                if (value == null)
                    throw new ArgumentNullException("value");

                // Detaches from the old element before the field changes. Afterwards the old
                // element can no longer be reached to unhook.
                RemoveControlHandlers();
                // The field is set before UpdateStateControls runs, because that method reads
                // everything through ElvetixControl.
                _elvetixControl = value;
                // Suppresses write-back while the editors are loaded from the new element.
                _bInitializingPropertyControls = true;
                // The finally lowers the flag even when loading throws, so a failed load does not
                // leave every later edit ignored.
                try
                {
                    UpdateStateControls();
                }
                catch (Exception)
                {
                    throw;
                }
                finally
                {
                    _bInitializingPropertyControls = false;
                }
            }
        }

        /// <summary>
        /// Each call writes one property, chosen by sender. The value is read from the editor at
        /// that moment, not from the event arguments.
        /// </summary>
        private void PropertyControl_ValueChanged(object sender, EventArgs e)
        {
            // Ignores changes made by code: during loading, or while Move and Resize are mirrored
            // back into the editors.
            if (_bInitializingPropertyControls)
                return;

            // ChangeParent receives the container found by that ID in
            // ElvetixLayoutManager.Containers.
            if (sender == cboParent)
            {
                // Assumes the selected item came from RefreshLayoutManager, so its value is a
                // container ID.
                ElvetixControl.ChangeParent(ElvetixLayoutManager.Containers[(ElvetixControlContainerID)(cboParent.Value)]);
            }
            else if (sender == cboAnchor)
            {
                // The value is the OR of the checked items. For example, Top and Left give
                // Top|Left, and None alone gives AnchorStyles.None.
                ElvetixControl.BaseControl.Anchor = ControlAnchor;
            }
            else if (sender == neX)
            {
                // The numeric editors hold boxed values, hence Convert. The range is bounded by
                // the editor limits of -1000 to 20000.
                ElvetixControl.BaseControl.Left = Convert.ToInt32(neX.Value);
            }
            else if (sender == neY)
            {
                ElvetixControl.BaseControl.Top = Convert.ToInt32(neY.Value);
            }
            else if (sender == neWidth)
            {
                // Width and height go straight to the base control. CanSizeHorizontally and
                // CanSizeVertically act only by disabling these editors in UpdateStateControls.
                ElvetixControl.BaseControl.Width = Convert.ToInt32(neWidth.Value);
            }
            else if (sender == neHeight)
            {
                ElvetixControl.BaseControl.Height = Convert.ToInt32(neHeight.Value);
            }
            else if (sender == cboVisible)
            {
                // Visibility goes through the element's IsVisible. Tab stop and tab index go to
                // the base control.
                ElvetixControl.IsVisible = (bool)cboVisible.Value;
            }
            else if (sender == cboTabStop)
            {
                ElvetixControl.BaseControl.TabStop = (bool)cboTabStop.Value;
            }
            else if (sender == neTabIndex)
            {
                // The editor limits keep this between 0 and 1000.
                ElvetixControl.BaseControl.TabIndex = Convert.ToInt32(neTabIndex.Value);
            }
        }

        /// <summary>
        /// Loads every editor from the element's base control and then subscribes to that control.
        /// Its only caller raises the initializing flag, so none of these assignments are written
        /// back.
        /// </summary>
        private void UpdateStateControls()
        {
            // Parent Container
            ElvetixControlContainer container = ElvetixLayoutManager.Containers.FindControlContainer(ElvetixControl.BaseControl.Parent);
            // When the parent is not one of the known containers, the combo keeps whatever it
            // showed before.
            if (container != null)
                cboParent.Value = container.ID;

            // Layout
            ControlAnchor = ElvetixControl.BaseControl.Anchor;
            // The bool matches the true and false data values added in the constructor, so the
            // matching item is selected.
            cboVisible.Value = ElvetixControl.IsVisible;
            // Label and editor are disabled together when the element disallows the change, so the
            // user cannot set that value.
            lblVisible.Enabled = ElvetixControl.CanSetVisibility;
            cboVisible.Enabled = ElvetixControl.CanSetVisibility;
            neX.Value = ElvetixControl.BaseControl.Location.X;
            neY.Value = ElvetixControl.BaseControl.Location.Y;
            lblWidth.Enabled = ElvetixControl.CanSizeHorizontally;
            neWidth.Enabled = ElvetixControl.CanSizeHorizontally;
            lblHeight.Enabled = ElvetixControl.CanSizeVertically;
            neHeight.Enabled = ElvetixControl.CanSizeVertically;
            // Values are still assigned to disabled editors, so a size the user cannot change is
            // still shown.
            neWidth.Value = ElvetixControl.BaseControl.Size.Width;
            neHeight.Value = ElvetixControl.BaseControl.Size.Height;
            neTabIndex.Value = ElvetixControl.BaseControl.TabIndex;
            cboTabStop.Value = ElvetixControl.BaseControl.TabStop;
            neTabIndex.Value = ElvetixControl.BaseControl.TabIndex;

            // Removed before adding so that assigning the same element again does not attach each
            // handler twice.
            RemoveControlHandlers();
            // Disposed lets the panel drop its subscriptions when the control goes away. Resize
            // and Move keep the editors current.
            ElvetixControl.BaseControl.Disposed += Control_Disposed;
            ElvetixControl.BaseControl.Resize += Control_Resize;
            ElvetixControl.BaseControl.Move += Control_Move;
        }

        /// <summary>
        /// Unhooks from the current element, if any. This is safe to call before any element has
        /// been assigned.
        /// </summary>
        private void RemoveControlHandlers()
        {
            if (ElvetixControl != null)
            {
                RemoveControlHandlers(ElvetixControl.BaseControl);
            }
        }

        /// <summary>
        /// Takes any control and tolerates null. Removing a handler that was never added has no
        /// effect on a .NET event, so this is harmless to repeat.
        /// </summary>
        private void RemoveControlHandlers(Control ctl)
        {
            if (ctl != null)
            {
                ctl.Disposed -= Control_Disposed;
                ctl.Resize -= Control_Resize;
                ctl.Move -= Control_Move;
            }
        }

        /// <summary>
        /// The element is going away, so the panel stops listening to it.
        /// </summary>
        private void Control_Disposed(object sender, EventArgs e)
        {
            RemoveControlHandlers();
        }

        private void Control_Resize(object sender, EventArgs e)
        {
            // Without the flag, setting the editors would fire PropertyControl_ValueChanged and
            // write the size back to the element mid-resize.
            _bInitializingPropertyControls = true;
            Size sz = ElvetixControl.BaseControl.Size;
            // Example: a resize to 300 by 120 sets neWidth to 300 and neHeight to 120, and nothing
            // is written back to the element.
            neWidth.Value = sz.Width;
            neHeight.Value = sz.Height;
            _bInitializingPropertyControls = false;
        }

        private void Control_Move(object sender, EventArgs e)
        {
            // Guarded for the same reason as Control_Resize: the mirrored position must not be
            // written back to the element.
            _bInitializingPropertyControls = true;
            neX.Value = ElvetixControl.BaseControl.Location.X;
            neY.Value = ElvetixControl.BaseControl.Location.Y;
            // Refresh repaints both editors at once, so the shown position keeps up while moves
            // keep arriving.
            neX.Refresh();
            neY.Refresh();
            _bInitializingPropertyControls = false;
        }

        private void ultraToolbarsManager1_ToolClick(object sender, ToolClickEventArgs e)
        {
            string key = e.Tool.Key;
            // Tools are matched by key, so the keys given at construction must stay the same.
            if (String.Equals(key, bringToFrontTool.Key))
            {
                // The layout manager's PickControl does the reordering. This panel only passes the
                // current element.
                ElvetixLayoutManager.PickControl.BringToFront(ElvetixControl);
            }
            else if (String.Equals(key, sendToBackTool.Key))
            {
                ElvetixLayoutManager.PickControl.SendToBack(ElvetixControl);
            }
        }

        /// <summary>
        /// CleanupResources runs for both disposing and finalizer calls, before the components
        /// container and the base class are disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            CleanupResources();

            // The toolbars manager was constructed with components, so disposing the container
            // also disposes the manager.
            if(disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds a 3-column, 14-row table: a 10-pixel indent column, a 67-pixel label column and
        /// an editor column that stretches. Bold headers span all three columns. From the top, the
        /// rows hold the parent row, a 1-pixel black divider, anchor, the Location group with X and
        /// Y, the Size group with width and height, and the Misc group with visible, tab stop and
        /// tab index, and the last row holds the Actions button. The position and size editors
        /// accept -1000 to 20000. Four zero-thickness dock areas attach the toolbars manager to
        /// this control.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblMisc = new Infragistics.Win.Misc.UltraLabel();
            this.lblLocation = new Infragistics.Win.Misc.UltraLabel();
            this.ultraLabel6 = new Infragistics.Win.Misc.UltraLabel();
            this.lblParent = new Infragistics.Win.Misc.UltraLabel();
            this.lblAnchor = new Infragistics.Win.Misc.UltraLabel();
            this.lblHeight = new Infragistics.Win.Misc.UltraLabel();
            this.lblWidth = new Infragistics.Win.Misc.UltraLabel();
            this.lblSize = new Infragistics.Win.Misc.UltraLabel();
            this.lblX = new Infragistics.Win.Misc.UltraLabel();
            this.lblY = new Infragistics.Win.Misc.UltraLabel();
            this.neX = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.neY = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.neWidth = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.lblVisible = new Infragistics.Win.Misc.UltraLabel();
            this.neHeight = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.cboVisible = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.cboAnchor = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.cboParent = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.btnActions = new Infragistics.Win.Misc.UltraDropDownButton();
            this.lblTabStop = new Infragistics.Win.Misc.UltraLabel();
            this.lblTabIndex = new Infragistics.Win.Misc.UltraLabel();
            this.neTabIndex = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
            this.cboTabStop = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.ultraToolbarsManager1 = new Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.neX)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.neY)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.neWidth)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.neHeight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboVisible)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboAnchor)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboParent)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.neTabIndex)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboTabStop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 3;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 67F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.lblMisc, 0, 9);
            this.tableLayoutPanel1.Controls.Add(this.lblLocation, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.ultraLabel6, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblParent, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.lblAnchor, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.lblHeight, 1, 8);
            this.tableLayoutPanel1.Controls.Add(this.lblWidth, 1, 7);
            this.tableLayoutPanel1.Controls.Add(this.lblSize, 0, 6);
            this.tableLayoutPanel1.Controls.Add(this.lblX, 1, 4);
            this.tableLayoutPanel1.Controls.Add(this.lblY, 1, 5);
            this.tableLayoutPanel1.Controls.Add(this.neX, 2, 4);
            this.tableLayoutPanel1.Controls.Add(this.neY, 2, 5);
            this.tableLayoutPanel1.Controls.Add(this.neWidth, 2, 7);
            this.tableLayoutPanel1.Controls.Add(this.lblVisible, 1, 10);
            this.tableLayoutPanel1.Controls.Add(this.neHeight, 2, 8);
            this.tableLayoutPanel1.Controls.Add(this.cboVisible, 2, 10);
            this.tableLayoutPanel1.Controls.Add(this.cboAnchor, 2, 2);
            this.tableLayoutPanel1.Controls.Add(this.cboParent, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnActions, 2, 13);
            this.tableLayoutPanel1.Controls.Add(this.lblTabStop, 1, 11);
            this.tableLayoutPanel1.Controls.Add(this.lblTabIndex, 1, 12);
            this.tableLayoutPanel1.Controls.Add(this.neTabIndex, 2, 12);
            this.tableLayoutPanel1.Controls.Add(this.cboTabStop, 2, 11);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 14;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 6F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(204, 340);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // lblMisc
            // 
            this.lblMisc.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance1.FontData.BoldAsString = "True";
            appearance1.TextVAlignAsString = "Bottom";
            this.lblMisc.Appearance = appearance1;
            this.tableLayoutPanel1.SetColumnSpan(this.lblMisc, 3);
            this.lblMisc.Location = new System.Drawing.Point(3, 209);
            this.lblMisc.Name = "ultraLabel10";
            this.lblMisc.Size = new System.Drawing.Size(198, 19);
            this.lblMisc.TabIndex = 13;
            this.lblMisc.Text = "Misc:";
            // 
            // lblLocation
            // 
            this.lblLocation.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance2.FontData.BoldAsString = "True";
            appearance2.TextVAlignAsString = "Bottom";
            this.lblLocation.Appearance = appearance2;
            this.tableLayoutPanel1.SetColumnSpan(this.lblLocation, 3);
            this.lblLocation.Location = new System.Drawing.Point(3, 59);
            this.lblLocation.Name = "ultraLabel7";
            this.lblLocation.Size = new System.Drawing.Size(198, 19);
            this.lblLocation.TabIndex = 7;
            this.lblLocation.Text = "Location:";
            // 
            // ultraLabel6
            // 
            this.ultraLabel6.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance3.BackColor = System.Drawing.Color.Black;
            this.ultraLabel6.Appearance = appearance3;
            this.tableLayoutPanel1.SetColumnSpan(this.ultraLabel6, 3);
            this.ultraLabel6.Location = new System.Drawing.Point(3, 28);
            this.ultraLabel6.Name = "ultraLabel6";
            this.ultraLabel6.Size = new System.Drawing.Size(198, 1);
            this.ultraLabel6.TabIndex = 6;
            // 
            // lblParent
            // 
            this.lblParent.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance4.TextVAlignAsString = "Middle";
            this.lblParent.Appearance = appearance4;
            this.lblParent.Location = new System.Drawing.Point(13, 3);
            this.lblParent.Name = "ultraLabel4";
            this.lblParent.Size = new System.Drawing.Size(61, 19);
            this.lblParent.TabIndex = 3;
            this.lblParent.Text = "Parent";
            // 
            // lblAnchor
            // 
            this.lblAnchor.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance5.TextVAlignAsString = "Middle";
            this.lblAnchor.Appearance = appearance5;
            this.lblAnchor.Location = new System.Drawing.Point(13, 34);
            this.lblAnchor.Name = "ultraLabel3";
            this.lblAnchor.Size = new System.Drawing.Size(61, 19);
            this.lblAnchor.TabIndex = 2;
            this.lblAnchor.Text = "Anchor:";
            // 
            // lblHeight
            // 
            this.lblHeight.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance6.TextVAlignAsString = "Middle";
            this.lblHeight.Appearance = appearance6;
            this.lblHeight.Location = new System.Drawing.Point(13, 184);
            this.lblHeight.Name = "lblHeight";
            this.lblHeight.Size = new System.Drawing.Size(61, 19);
            this.lblHeight.TabIndex = 1;
            this.lblHeight.Text = "Height:";
            // 
            // lblWidth
            // 
            this.lblWidth.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance7.TextVAlignAsString = "Middle";
            this.lblWidth.Appearance = appearance7;
            this.lblWidth.Location = new System.Drawing.Point(13, 159);
            this.lblWidth.Name = "lblWidth";
            this.lblWidth.Size = new System.Drawing.Size(61, 19);
            this.lblWidth.TabIndex = 0;
            this.lblWidth.Text = "Width:";
            // 
            // lblSize
            // 
            this.lblSize.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance8.FontData.BoldAsString = "True";
            appearance8.TextVAlignAsString = "Bottom";
            this.lblSize.Appearance = appearance8;
            this.tableLayoutPanel1.SetColumnSpan(this.lblSize, 3);
            this.lblSize.Location = new System.Drawing.Point(3, 134);
            this.lblSize.Name = "ultraLabel5";
            this.lblSize.Size = new System.Drawing.Size(198, 19);
            this.lblSize.TabIndex = 4;
            this.lblSize.Text = "Size:";
            // 
            // lblX
            // 
            this.lblX.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance9.TextVAlignAsString = "Middle";
            this.lblX.Appearance = appearance9;
            this.lblX.Location = new System.Drawing.Point(13, 84);
            this.lblX.Name = "ultraLabel8";
            this.lblX.Size = new System.Drawing.Size(61, 19);
            this.lblX.TabIndex = 8;
            this.lblX.Text = "X:";
            // 
            // lblY
            // 
            this.lblY.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance10.TextVAlignAsString = "Middle";
            this.lblY.Appearance = appearance10;
            this.lblY.Location = new System.Drawing.Point(13, 109);
            this.lblY.Name = "ultraLabel9";
            this.lblY.Size = new System.Drawing.Size(61, 19);
            this.lblY.TabIndex = 9;
            this.lblY.Text = "Y:";
            // 
            // neX
            // 
            this.neX.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.neX.Location = new System.Drawing.Point(80, 84);
            this.neX.MaxValue = 20000;
            this.neX.MinValue = -1000;
            this.neX.Name = "neX";
            this.neX.PromptChar = ' ';
            this.neX.Size = new System.Drawing.Size(121, 21);
            this.neX.TabIndex = 2;
            this.neX.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl;
            // 
            // neY
            // 
            this.neY.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.neY.Location = new System.Drawing.Point(80, 109);
            this.neY.MaxValue = 20000;
            this.neY.MinValue = -1000;
            this.neY.Name = "neY";
            this.neY.PromptChar = ' ';
            this.neY.Size = new System.Drawing.Size(121, 21);
            this.neY.TabIndex = 3;
            this.neY.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl;
            // 
            // neWidth
            // 
            this.neWidth.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.neWidth.Location = new System.Drawing.Point(80, 159);
            this.neWidth.MaxValue = 20000;
            this.neWidth.MinValue = -1000;
            this.neWidth.Name = "neWidth";
            this.neWidth.PromptChar = ' ';
            this.neWidth.Size = new System.Drawing.Size(121, 21);
            this.neWidth.TabIndex = 4;
            this.neWidth.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl;
            // 
            // lblVisible
            // 
            this.lblVisible.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance11.TextVAlignAsString = "Middle";
            this.lblVisible.Appearance = appearance11;
            this.lblVisible.Location = new System.Drawing.Point(13, 234);
            this.lblVisible.Name = "lblVisible";
            this.lblVisible.Size = new System.Drawing.Size(61, 19);
            this.lblVisible.TabIndex = 14;
            this.lblVisible.Text = "Visible:";
            // 
            // neHeight
            // 
            this.neHeight.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.neHeight.Location = new System.Drawing.Point(80, 184);
            this.neHeight.MaxValue = 20000;
            this.neHeight.MinValue = -1000;
            this.neHeight.Name = "neHeight";
            this.neHeight.PromptChar = ' ';
            this.neHeight.Size = new System.Drawing.Size(121, 21);
            this.neHeight.TabIndex = 5;
            this.neHeight.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl;
            // 
            // cboVisible
            // 
            this.cboVisible.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.cboVisible.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cboVisible.Location = new System.Drawing.Point(80, 234);
            this.cboVisible.Name = "cboVisible";
            this.cboVisible.Size = new System.Drawing.Size(121, 21);
            this.cboVisible.TabIndex = 6;
            // 
            // cboAnchor
            // 
            this.cboAnchor.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.cboAnchor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cboAnchor.Location = new System.Drawing.Point(80, 34);
            this.cboAnchor.Name = "cboAnchor";
            this.cboAnchor.Size = new System.Drawing.Size(121, 21);
            this.cboAnchor.TabIndex = 1;
            // 
            // cboParent
            // 
            this.cboParent.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.cboParent.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cboParent.Location = new System.Drawing.Point(80, 3);
            this.cboParent.Name = "cboParent";
            this.cboParent.Size = new System.Drawing.Size(121, 21);
            this.cboParent.TabIndex = 0;
            // 
            // btnActions
            // 
            this.btnActions.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Left));
            this.btnActions.Location = new System.Drawing.Point(80, 309);
            this.btnActions.Name = "btnActions";
            this.btnActions.Size = new System.Drawing.Size(108, 28);
            this.btnActions.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly;
            this.btnActions.TabIndex = 10;
            this.btnActions.Text = "Actions";
            // 
            // lblTabStop
            // 
            this.lblTabStop.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance12.TextVAlignAsString = "Middle";
            this.lblTabStop.Appearance = appearance12;
            this.lblTabStop.Location = new System.Drawing.Point(13, 259);
            this.lblTabStop.Name = "ultraLabel2";
            this.lblTabStop.Size = new System.Drawing.Size(61, 19);
            this.lblTabStop.TabIndex = 17;
            this.lblTabStop.Text = "Tab Stop:";
            // 
            // lblTabIndex
            // 
            this.lblTabIndex.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance13.TextVAlignAsString = "Middle";
            this.lblTabIndex.Appearance = appearance13;
            this.lblTabIndex.Location = new System.Drawing.Point(13, 284);
            this.lblTabIndex.Name = "ultraLabel1";
            this.lblTabIndex.Size = new System.Drawing.Size(61, 19);
            this.lblTabIndex.TabIndex = 16;
            this.lblTabIndex.Text = "Tab Index:";
            // 
            // neTabIndex
            // 
            this.neTabIndex.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.neTabIndex.Location = new System.Drawing.Point(80, 284);
            this.neTabIndex.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw;
            this.neTabIndex.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw;
            this.neTabIndex.MaxValue = 1000;
            this.neTabIndex.MinValue = 0;
            this.neTabIndex.Name = "neTabIndex";
            this.neTabIndex.PromptChar = ' ';
            this.neTabIndex.Size = new System.Drawing.Size(121, 21);
            this.neTabIndex.TabIndex = 8;
            this.neTabIndex.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl;
            // 
            // cboTabStop
            // 
            this.cboTabStop.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.cboTabStop.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cboTabStop.Location = new System.Drawing.Point(80, 259);
            this.cboTabStop.Name = "cboTabStop";
            this.cboTabStop.Size = new System.Drawing.Size(121, 21);
            this.cboTabStop.TabIndex = 7;
            // 
            // _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left
            // 
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.Location = new System.Drawing.Point(0, 0);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.Name = "_ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left";
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.Size = new System.Drawing.Size(0, 340);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ultraToolbarsManager1
            // 
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            this.ultraToolbarsManager1.ToolClick += new Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(this.ultraToolbarsManager1_ToolClick);
            // 
            // _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right
            // 
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.Location = new System.Drawing.Point(204, 0);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.Name = "_ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right";
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.Size = new System.Drawing.Size(0, 340);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top
            // 
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.Location = new System.Drawing.Point(0, 0);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.Name = "_ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top";
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.Size = new System.Drawing.Size(204, 0);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom
            // 
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.Location = new System.Drawing.Point(0, 340);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.Name = "_ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom";
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.Size = new System.Drawing.Size(204, 0);
            this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ElvetixControlLayoutPropertiesControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top);
            this.Name = "ElvetixControlLayoutPropertiesControl";
            this.Size = new System.Drawing.Size(204, 340);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.neX)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.neY)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.neWidth)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.neHeight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboVisible)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboAnchor)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboParent)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.neTabIndex)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboTabStop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);

        }

        // Private control vars for form designer
        private IContainer components;
        /// <summary>
        /// Designer-created controls. The constructor and the handlers reach them by these names,
        /// so a rename here must be made there too.
        /// </summary>
        private TableLayoutPanel tableLayoutPanel1;
        private UltraLabel lblWidth;
        private UltraLabel lblHeight;
        private UltraLabel lblAnchor;
        private UltraLabel lblParent;
        private UltraLabel lblSize;
        private UltraLabel lblLocation;
        /// <summary>
        /// The 1-pixel black divider under the parent row.
        /// </summary>
        private UltraLabel ultraLabel6;
        private UltraLabel lblX;
        private UltraLabel lblY;
        private UltraNumericEditor neX;
        private UltraNumericEditor neY;
        private UltraNumericEditor neWidth;
        private UltraLabel lblMisc;
        private UltraLabel lblVisible;
        private UltraNumericEditor neHeight;
        private UltraComboEditor cboVisible;
        private UltraComboEditor cboAnchor;
        private UltraComboEditor cboParent;
        private UltraDropDownButton btnActions;
        /// <summary>
        /// Owns the Actions tools and raises ToolClick for them.
        /// </summary>
        private UltraToolbarsManager ultraToolbarsManager1;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Left;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Right;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Bottom;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesControl_Toolbars_Dock_Area_Top;
        private UltraLabel lblTabIndex;
        private UltraNumericEditor neTabIndex;
        private UltraLabel lblTabStop;
        private UltraComboEditor cboTabStop;
    }
}
