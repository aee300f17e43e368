/*
 * Lists the layout manager's controls and lets the user pick or add one. Controls whose
 * BaseControl exists go into a combo box, and the rest become button tools in an "add control"
 * popup menu. Choosing a combo item passes that control to the embedded properties control and to
 * the manager's PickControl. Clicking a popup button instantiates its control, rebuilds both
 * lists, unlocks the control and selects it. Button tools live in the toolbars manager under
 * stable keys and are reused whenever the lists are rebuilt.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinToolbars;
using Elvetix.Resources.Core;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Defines the control and visual properties of dialog shown for each control
    /// used by the ElvetixLayoutManager.
    /// </summary>
    public class ElvetixControlLayoutPropertiesDialog : Form
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ElvetixControlLayoutPropertiesDialog"/> class.
        /// </summary>
        public ElvetixControlLayoutPropertiesDialog()
        {
            InitializeComponent();

            this.cboAllControls.AccessibleName = "Controls";

            btnAddControl.Appearance.Image = SharedResourceHelper.Add_16x16_Small;
            // The popup menu must exist and be registered with the toolbars manager before
            // UpdateControlList runs, because that method clears and refills it.
            _addControlPopupMenu = new PopupMenuTool("ElvetixControlLayoutProperties.AddControl");
            ultraToolbarsManager1.Tools.Add(_addControlPopupMenu);
            btnAddControl.PopupItem = _addControlPopupMenu;

            UpdateControlList();

            // Runs after InitializeComponent so the localized texts replace the designer defaults
            // set there.
            this.InitResourceStrings();
        }

        #region Members
        /// <summary>
        /// Popup menu to choose a hidden control to add to visible controls.
        /// </summary>
        private PopupMenuTool _addControlPopupMenu;
        #endregion Members

        /// <summary>
        /// Initializes the resource strings.
        /// </summary>
        private void InitResourceStrings()
        {
            this.Text = ResourceValuesContext.Instance.GetStringBestGuess("control_properties");

            this.btnAddControl.Text = ResourceValuesContext.Instance.GetStringBestGuess("add_control");
            this.lblControls.Text = ResourceValuesContext.Instance.GetStringBestGuess("controls") + ":";
        }

        /// <summary>
        /// Updates the control list because some controls have been created at some point.
        /// </summary>
        public void UpdateControlList()
        {
            // Both lists are emptied first so that repeated rebuilds never duplicate entries.
            cboAllControls.ValueList.ValueListItems.Clear();
            _addControlPopupMenu.Tools.Clear();
            foreach (ElvetixControlBase control in ElvetixLayoutManager.Controls)
            {
                if (control.BaseControl != null)
                {
                    // The control object itself is the item value and FriendlyName is its display
                    // text, so the combo's Value is an ElvetixControlBase whenever a listed item
                    // is chosen.
                    cboAllControls.ValueList.ValueListItems.Add(control, control.FriendlyName);
                }
                else
                {
                    // Control not yet instantiated, present instead in button list.
                    string strToolKey = "AddControl." + control.ID.ToString();
                    ButtonTool btnTool = null;
                    // Tool keys must be unique within the toolbars manager, so a tool made by an
                    // earlier rebuild is looked up and reused. For a control with ID 5 the key is
                    // "AddControl.5". A reused tool keeps the caption and tag it was given when it
                    // was first created.
                    if (!ultraToolbarsManager1.Tools.Exists(strToolKey))
                    {
                        btnTool = new ButtonTool(strToolKey);
                        btnTool.SharedProps.Tag = control;
                        btnTool.SharedProps.Caption = control.FriendlyName;
                        ultraToolbarsManager1.Tools.Add(btnTool);
                    }
                    else
                    {
                        btnTool = (ButtonTool)ultraToolbarsManager1.Tools[strToolKey];
                    }

                    // Adding by key puts an instance of the shared root tool into the menu, so its
                    // Tag is still the control when it is clicked.
                    _addControlPopupMenu.Tools.AddTool(btnTool.Key);
                }
            }

            // When every control already has a BaseControl the menu is empty and the button is
            // disabled.
            btnAddControl.Enabled = (_addControlPopupMenu.Tools.Count > 0);
        }

        /// <summary>
        /// Sets the selected control.
        /// </summary>
        /// <value>
        /// The selected control.
        /// </value>
        public ElvetixControlBase SelectedControl
        {
            set
            {
                // A null value is ignored, so this setter cannot clear the current selection.
                if (value == null)
                {
                    return;
                }

                // Assigning Value raises ValueChanged, and cboAllControls_ValueChanged then
                // updates both panels.
                cboAllControls.Value = value;
            }
        }

        /// <summary>
        /// Fires when the selected control changes in the dropdown list.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        private void cboAllControls_ValueChanged(object sender, EventArgs e)
        {
            // Text that is not a list item leaves the current selection as it is; with DropDown style
            // the user can type.
            if (this.cboAllControls.Value != null && !(this.cboAllControls.Value is ElvetixControlBase))
            {
                return;
            }

            // The value can be null here, for example when the combo is emptied, and null is then
            // passed on to both panels.
            ElvetixControlBase control = (ElvetixControlBase)this.cboAllControls.Value;

            // Update dummy control panel.
            this.elvetixControlLayoutPropertiesControl1.ElvetixControl = control;

            // Update pick control panel.
            ElvetixLayoutManager.PickControl.SelectControl(control);
        }

        /// <summary>
        /// Toolbar click handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="ToolClickEventArgs"/> instance containing the event data.</param>
        private void ultraToolbarsManager1_ToolClick(object sender, ToolClickEventArgs e)
        {
            // This handler receives clicks for every tool in the manager and treats the clicked
            // tool's Tag as the control stored by UpdateControlList.
            ElvetixControlBase control = (ElvetixControlBase)e.Tool.SharedProps.Tag;

            // Add control if need be.
            control.InstantiateDefaultInstance();
            // Rebuilding after instantiation moves the control from the popup menu into the combo,
            // so it is a combo item by the time it is selected below.
            UpdateControlList();

            // Unlock control so that user can pick it off screen.
            control.Unlock();

            // Select control in dropdown for settings.
            this.SelectedControl = control;
        }

        /// <summary>
        /// Releases unmanaged and - optionally - managed resources.
        /// </summary>
        /// <param name="disposing">if set to <c>true</c> to dispose all resources.</param>
        protected override void Dispose(bool disposing)
        {
            // The properties control is disposed whether or not disposing is true. Nulling the
            // field makes a second Dispose call skip it.
            if (elvetixControlLayoutPropertiesControl1 != null)
            {
                elvetixControlLayoutPropertiesControl1.Dispose();
                elvetixControlLayoutPropertiesControl1 = null;
            }

            // components holds the toolbars manager, which InitializeComponent created with this
            // container.
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #region Designer Code

        private TableLayoutPanel tableLayoutPanel1;
        private ElvetixControlLayoutPropertiesControl elvetixControlLayoutPropertiesControl1;
        private IContainer components;
        private System.Windows.Forms.Panel panel1;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cboAllControls;
        private Infragistics.Win.Misc.UltraLabel lblControls;
        private Infragistics.Win.Misc.UltraDropDownButton btnAddControl;
        /// <summary>
        /// Owns the popup menu and every add-control button tool, and docks within this form
        /// through the four dock areas.
        /// </summary>
        private UltraToolbarsManager ultraToolbarsManager1;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom;
        private UltraToolbarsDockArea _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top;

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.cboAllControls = new UltraComboEditor();
            this.lblControls = new UltraLabel();
            this.btnAddControl = new UltraDropDownButton();
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left = new UltraToolbarsDockArea();
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right = new UltraToolbarsDockArea();
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top = new UltraToolbarsDockArea();
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom = new UltraToolbarsDockArea();
            this.elvetixControlLayoutPropertiesControl1 = new ElvetixControlLayoutPropertiesControl();
            this.ultraToolbarsManager1 = new UltraToolbarsManager(this.components);
            this.tableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize)(this.cboAllControls)).BeginInit();
            ((ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            //
            // tableLayoutPanel1
            //
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(SizeType.Percent, 50F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(SizeType.Percent, 50F));
            this.tableLayoutPanel1.Controls.Add(this.elvetixControlLayoutPropertiesControl1, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.panel1, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.cboAllControls, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblControls, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnAddControl, 0, 2);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 6;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 37F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 44F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 13F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 30F));
            this.tableLayoutPanel1.Size = new Size(251, 502);
            this.tableLayoutPanel1.TabIndex = 0;
            //
            // panel1
            //
            this.panel1.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right));
            this.panel1.BackColor = Color.Black;
            this.tableLayoutPanel1.SetColumnSpan(this.panel1, 2);
            this.panel1.Location = new Point(3, 111);
            this.panel1.Name = "panel1";
            this.panel1.Size = new Size(245, 7);
            this.panel1.TabIndex = 1;
            //
            // cboAllControls
            //
            this.cboAllControls.Anchor = ((AnchorStyles)((AnchorStyles.Left | AnchorStyles.Right)));
            this.tableLayoutPanel1.SetColumnSpan(this.cboAllControls, 2);
            this.cboAllControls.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown;
            this.cboAllControls.Location = new Point(3, 35);
            this.cboAllControls.Name = "cboAllControls";
            this.cboAllControls.Size = new Size(245, 21);
            this.cboAllControls.TabIndex = 0;
            this.cboAllControls.ValueChanged += new EventHandler(this.cboAllControls_ValueChanged);
            //
            // lblControls
            //
            this.lblControls.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            appearance2.TextVAlignAsString = "Bottom";
            this.lblControls.Appearance = appearance2;
            this.lblControls.Location = new Point(3, 3);
            this.lblControls.Name = "ultraLabel1";
            this.lblControls.Size = new Size(119, 21);
            this.lblControls.TabIndex = 3;
            this.lblControls.Text = "Controls:";
            //
            // btnAddControl
            //
            this.btnAddControl.Anchor = ((AnchorStyles)(AnchorStyles.Left));
            this.tableLayoutPanel1.SetColumnSpan(this.btnAddControl, 2);
            this.btnAddControl.Location = new Point(3, 72);
            this.btnAddControl.Name = "btnAddControl";
            this.btnAddControl.Size = new Size(144, 28);
            this.btnAddControl.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly;
            this.btnAddControl.TabIndex = 4;
            this.btnAddControl.Text = "Add Control";
            //
            // _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left
            //
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.AccessibleRole = AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.BackColor = SystemColors.Control;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.DockedPosition = DockedPosition.Left;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.ForeColor = SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.Location = new Point(0, 0);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.Name = "_ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left";
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.Size = new Size(0, 502);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManager1;
            //
            // _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right
            //
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.AccessibleRole = AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.BackColor = SystemColors.Control;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.DockedPosition = DockedPosition.Right;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.ForeColor = SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.Location = new Point(251, 0);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.Name = "_ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right";
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.Size = new Size(0, 502);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManager1;
            //
            // _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top
            //
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.AccessibleRole = AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.BackColor = SystemColors.Control;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.DockedPosition = DockedPosition.Top;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.ForeColor = SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.Location = new Point(0, 0);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.Name = "_ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top";
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.Size = new Size(251, 0);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManager1;
            //
            // _ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom
            //
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.AccessibleRole = AccessibleRole.Grouping;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.BackColor = SystemColors.Control;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.DockedPosition = DockedPosition.Bottom;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.ForeColor = SystemColors.ControlText;
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.Location = new Point(0, 502);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.Name = "_ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom";
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.Size = new Size(251, 0);
            this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManager1;
            //
            // elvetixControlLayoutPropertiesControl1
            //
            this.elvetixControlLayoutPropertiesControl1.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.tableLayoutPanel1.SetColumnSpan(this.elvetixControlLayoutPropertiesControl1, 2);
            this.elvetixControlLayoutPropertiesControl1.Location = new Point(3, 124);
            this.elvetixControlLayoutPropertiesControl1.Name = "elvetixControlLayoutPropertiesControl1";
            this.elvetixControlLayoutPropertiesControl1.Size = new Size(245, 345);
            this.elvetixControlLayoutPropertiesControl1.TabIndex = 1;
            //
            // ultraToolbarsManager1
            //
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            this.ultraToolbarsManager1.DockWithinContainerBaseType = typeof(Form);
            this.ultraToolbarsManager1.ToolClick += new Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(this.ultraToolbarsManager1_ToolClick);
            //
            // ElvetixControlLayoutPropertiesDialog
            //
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(251, 502);
            this.ControlBox = false;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._ElvetixControlLayoutPropertiesDialog_Toolbars_Dock_Area_Top);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ElvetixControlLayoutPropertiesDialog";
            this.Text = "Control Properties";
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((ISupportInitialize)(this.cboAllControls)).EndInit();
            ((ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
