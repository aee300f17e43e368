namespace Elvetix.Core.Win.UI.HighlightRules
{
    partial class HighlightRulesConditionsControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ultraPanel1 = new Infragistics.Win.Misc.UltraPanel();
            this.conditionsGrid = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.layoutConditionButtons = new System.Windows.Forms.TableLayoutPanel();
            this.btnDeleteCondition = new Infragistics.Win.Misc.UltraButton();
            this.btnEditCondition = new Infragistics.Win.Misc.UltraButton();
            this.btnNewCondition = new Infragistics.Win.Misc.UltraButton();
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.ultraToolbarsManager1 = new Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            this.ultraPanel1.ClientArea.SuspendLayout();
            this.ultraPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.conditionsGrid)).BeginInit();
            this.layoutConditionButtons.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraPanel1
            // 
            // 
            // ultraPanel1.ClientArea
            // 
            this.ultraPanel1.ClientArea.Controls.Add(this.conditionsGrid);
            this.ultraPanel1.ClientArea.Controls.Add(this.layoutConditionButtons);
            this.ultraPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraPanel1.Location = new System.Drawing.Point(0, 0);
            this.ultraPanel1.Name = "ultraPanel1";
            this.ultraPanel1.Size = new System.Drawing.Size(334, 285);
            this.ultraPanel1.TabIndex = 2;
            // 
            // conditionsGrid
            // 
            this.conditionsGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.conditionsGrid.Location = new System.Drawing.Point(0, 0);
            this.conditionsGrid.Name = "conditionsGrid";
            this.conditionsGrid.Size = new System.Drawing.Size(263, 285);
            this.conditionsGrid.TabIndex = 0;
            this.conditionsGrid.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.conditionsGrid_InitializeLayout);
            this.conditionsGrid.InitializeRow += new Infragistics.Win.UltraWinGrid.InitializeRowEventHandler(this.conditionsGrid_InitializeRow);
            this.conditionsGrid.AfterSelectChange += new Infragistics.Win.UltraWinGrid.AfterSelectChangeEventHandler(this.conditionsGrid_AfterSelectChange);
            this.conditionsGrid.DoubleClickRow += new Infragistics.Win.UltraWinGrid.DoubleClickRowEventHandler(this.conditionsGrid_DoubleClickRow);
            // 
            // layoutConditionButtons
            // 
            this.layoutConditionButtons.ColumnCount = 1;
            this.layoutConditionButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.layoutConditionButtons.Controls.Add(this.btnDeleteCondition, 0, 2);
            this.layoutConditionButtons.Controls.Add(this.btnEditCondition, 0, 1);
            this.layoutConditionButtons.Controls.Add(this.btnNewCondition, 0, 0);
            this.layoutConditionButtons.Dock = System.Windows.Forms.DockStyle.Right;
            this.layoutConditionButtons.Location = new System.Drawing.Point(263, 0);
            this.layoutConditionButtons.Name = "layoutConditionButtons";
            this.layoutConditionButtons.RowCount = 4;
            this.layoutConditionButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.layoutConditionButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.layoutConditionButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.layoutConditionButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.layoutConditionButtons.Size = new System.Drawing.Size(71, 285);
            this.layoutConditionButtons.TabIndex = 1;
            // 
            // btnDeleteCondition
            // 
            this.btnDeleteCondition.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.btnDeleteCondition.Location = new System.Drawing.Point(3, 103);
            this.btnDeleteCondition.Name = "btnDeleteCondition";
            this.btnDeleteCondition.Size = new System.Drawing.Size(65, 44);
            this.btnDeleteCondition.TabIndex = 2;
            this.btnDeleteCondition.Text = "Delete";
            this.btnDeleteCondition.Click += new System.EventHandler(this.btnDeleteCondition_Click);
            // 
            // btnEditCondition
            // 
            this.btnEditCondition.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnEditCondition.Location = new System.Drawing.Point(3, 53);
            this.btnEditCondition.Name = "btnEditCondition";
            this.btnEditCondition.Size = new System.Drawing.Size(65, 44);
            this.btnEditCondition.TabIndex = 1;
            this.btnEditCondition.Text = "&Edit";
            this.btnEditCondition.Click += new System.EventHandler(this.btnEditCondition_Click);
            // 
            // btnNewCondition
            // 
            this.btnNewCondition.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnNewCondition.Location = new System.Drawing.Point(3, 3);
            this.btnNewCondition.Name = "btnNewCondition";
            this.btnNewCondition.Size = new System.Drawing.Size(65, 44);
            this.btnNewCondition.TabIndex = 0;
            this.btnNewCondition.Text = "&New";
            this.btnNewCondition.Click += new System.EventHandler(this.btnNewCondition_Click);
            // 
            // _HighlightRulesConditionsControl_Toolbars_Dock_Area_Left
            // 
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.Location = new System.Drawing.Point(0, 0);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.Name = "_HighlightRulesConditionsControl_Toolbars_Dock_Area_Left";
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.Size = new System.Drawing.Size(0, 285);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _HighlightRulesConditionsControl_Toolbars_Dock_Area_Right
            // 
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.Location = new System.Drawing.Point(334, 0);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.Name = "_HighlightRulesConditionsControl_Toolbars_Dock_Area_Right";
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.Size = new System.Drawing.Size(0, 285);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _HighlightRulesConditionsControl_Toolbars_Dock_Area_Top
            // 
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.Location = new System.Drawing.Point(0, 0);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.Name = "_HighlightRulesConditionsControl_Toolbars_Dock_Area_Top";
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.Size = new System.Drawing.Size(334, 0);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom
            // 
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText;
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.Location = new System.Drawing.Point(0, 285);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.Name = "_HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom";
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.Size = new System.Drawing.Size(334, 0);
            this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ultraToolbarsManager1
            // 
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            // 
            // HighlightRulesConditionsControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ultraPanel1);
            this.Controls.Add(this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._HighlightRulesConditionsControl_Toolbars_Dock_Area_Top);
            this.Name = "HighlightRulesConditionsControl";
            this.Size = new System.Drawing.Size(334, 285);
            this.Load += new System.EventHandler(this.HighlightRulesConditionsControl_Load);
            this.ultraPanel1.ClientArea.ResumeLayout(false);
            this.ultraPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.conditionsGrid)).EndInit();
            this.layoutConditionButtons.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Infragistics.Win.Misc.UltraPanel ultraPanel1;
        private Infragistics.Win.UltraWinGrid.UltraGrid conditionsGrid;
        private System.Windows.Forms.TableLayoutPanel layoutConditionButtons;
        private Infragistics.Win.Misc.UltraButton btnDeleteCondition;
        private Infragistics.Win.Misc.UltraButton btnEditCondition;
        private Infragistics.Win.Misc.UltraButton btnNewCondition;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsManager ultraToolbarsManager1;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _HighlightRulesConditionsControl_Toolbars_Dock_Area_Left;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _HighlightRulesConditionsControl_Toolbars_Dock_Area_Right;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _HighlightRulesConditionsControl_Toolbars_Dock_Area_Bottom;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _HighlightRulesConditionsControl_Toolbars_Dock_Area_Top;
    }
}
