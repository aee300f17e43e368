namespace Elvetix.Reports.Win.UI.SSRS {
    partial class ReportTestBenchControl {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if(disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.UltraWinEditors.EditorButton editorButton1 = new Infragistics.Win.UltraWinEditors.EditorButton("SelectFolder");
            this.layoutMain = new System.Windows.Forms.TableLayoutPanel();
            this.gridReports = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.txtReports = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.layoutBottom = new System.Windows.Forms.TableLayoutPanel();
            this.btnRun = new Infragistics.Win.Misc.UltraButton();
            this.fileSystemWatcher1 = new System.IO.FileSystemWatcher();
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.ultraToolbarsManager1 = new Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.btnNew = new Infragistics.Win.Misc.UltraButton();
            this.layoutMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridReports)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReports)).BeginInit();
            this.layoutBottom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.fileSystemWatcher1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutMain
            // 
            this.layoutMain.ColumnCount = 1;
            this.layoutMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.layoutMain.Controls.Add(this.gridReports, 0, 1);
            this.layoutMain.Controls.Add(this.txtReports, 0, 0);
            this.layoutMain.Controls.Add(this.layoutBottom, 0, 2);
            this.layoutMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutMain.Location = new System.Drawing.Point(0, 0);
            this.layoutMain.Name = "layoutMain";
            this.layoutMain.RowCount = 3;
            this.layoutMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34F));
            this.layoutMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.layoutMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34F));
            this.layoutMain.Size = new System.Drawing.Size(287, 459);
            this.layoutMain.TabIndex = 0;
            // 
            // gridReports
            // 
            this.gridReports.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gridReports.Location = new System.Drawing.Point(3, 37);
            this.gridReports.Name = "gridReports";
            this.gridReports.Size = new System.Drawing.Size(281, 385);
            this.gridReports.TabIndex = 1;
            this.gridReports.Text = "Test Reports";
            this.gridReports.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.gridReports_InitializeLayout);
            this.gridReports.InitializeRow += new Infragistics.Win.UltraWinGrid.InitializeRowEventHandler(this.gridReports_InitializeRow);
            this.gridReports.ClickCellButton += new Infragistics.Win.UltraWinGrid.CellEventHandler(this.gridReports_ClickCellButton);
            this.gridReports.DoubleClickRow += new Infragistics.Win.UltraWinGrid.DoubleClickRowEventHandler(this.gridReports_DoubleClickRow);
            this.gridReports.MouseUp += new System.Windows.Forms.MouseEventHandler(this.gridReports_MouseUp);
            // 
            // txtReports
            // 
            this.txtReports.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            editorButton1.Key = "SelectFolder";
            editorButton1.Text = "...";
            this.txtReports.ButtonsRight.Add(editorButton1);
            this.txtReports.Location = new System.Drawing.Point(3, 6);
            this.txtReports.Name = "txtReports";
            this.txtReports.NullText = "Select the Reports Directory...";
            this.txtReports.ReadOnly = true;
            this.txtReports.Size = new System.Drawing.Size(281, 21);
            this.txtReports.TabIndex = 2;
            this.txtReports.ValueChanged += new System.EventHandler(this.txtReports_ValueChanged);
            this.txtReports.EditorButtonClick += new Infragistics.Win.UltraWinEditors.EditorButtonEventHandler(this.txtReports_EditorButtonClick);
            // 
            // layoutBottom
            // 
            this.layoutBottom.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.layoutBottom.ColumnCount = 2;
            this.layoutBottom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.layoutBottom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 83F));
            this.layoutBottom.Controls.Add(this.btnNew, 0, 0);
            this.layoutBottom.Controls.Add(this.btnRun, 1, 0);
            this.layoutBottom.Location = new System.Drawing.Point(0, 425);
            this.layoutBottom.Margin = new System.Windows.Forms.Padding(0);
            this.layoutBottom.Name = "layoutBottom";
            this.layoutBottom.RowCount = 1;
            this.layoutBottom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.layoutBottom.Size = new System.Drawing.Size(287, 34);
            this.layoutBottom.TabIndex = 3;
            // 
            // btnRun
            // 
            this.btnRun.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.btnRun.Location = new System.Drawing.Point(207, 5);
            this.btnRun.Name = "btnRun";
            this.btnRun.Size = new System.Drawing.Size(77, 23);
            this.btnRun.TabIndex = 1;
            this.btnRun.Text = "Run";
            this.btnRun.Click += new System.EventHandler(this.btnRun_Click);
            // 
            // fileSystemWatcher1
            // 
            this.fileSystemWatcher1.EnableRaisingEvents = true;
            this.fileSystemWatcher1.Filter = "*.rdl";
            this.fileSystemWatcher1.SynchronizingObject = this;
            this.fileSystemWatcher1.Changed += new System.IO.FileSystemEventHandler(this.fileSystemWatcher1_Changed);
            this.fileSystemWatcher1.Created += new System.IO.FileSystemEventHandler(this.fileSystemWatcher1_Changed);
            this.fileSystemWatcher1.Deleted += new System.IO.FileSystemEventHandler(this.fileSystemWatcher1_Changed);
            this.fileSystemWatcher1.Renamed += new System.IO.RenamedEventHandler(this.fileSystemWatcher1_Renamed);
            // 
            // _ReportTestBenchControl_Toolbars_Dock_Area_Left
            // 
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.Location = new System.Drawing.Point(0, 0);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.Name = "_ReportTestBenchControl_Toolbars_Dock_Area_Left";
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.Size = new System.Drawing.Size(0, 459);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ultraToolbarsManager1
            // 
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            this.ultraToolbarsManager1.ToolClick += new Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(this.ultraToolbarsManager1_ToolClick);
            // 
            // _ReportTestBenchControl_Toolbars_Dock_Area_Right
            // 
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.Location = new System.Drawing.Point(287, 0);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.Name = "_ReportTestBenchControl_Toolbars_Dock_Area_Right";
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.Size = new System.Drawing.Size(0, 459);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _ReportTestBenchControl_Toolbars_Dock_Area_Top
            // 
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.Location = new System.Drawing.Point(0, 0);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.Name = "_ReportTestBenchControl_Toolbars_Dock_Area_Top";
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.Size = new System.Drawing.Size(287, 0);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _ReportTestBenchControl_Toolbars_Dock_Area_Bottom
            // 
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText;
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.Location = new System.Drawing.Point(0, 459);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.Name = "_ReportTestBenchControl_Toolbars_Dock_Area_Bottom";
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.Size = new System.Drawing.Size(287, 0);
            this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // btnNew
            // 
            this.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.btnNew.Location = new System.Drawing.Point(3, 5);
            this.btnNew.Name = "btnNew";
            this.btnNew.Size = new System.Drawing.Size(77, 23);
            this.btnNew.TabIndex = 2;
            this.btnNew.Text = "New";
            this.btnNew.Click += new System.EventHandler(this.btnNew_Click);
            // 
            // ReportTestBenchControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.layoutMain);
            this.Controls.Add(this._ReportTestBenchControl_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._ReportTestBenchControl_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._ReportTestBenchControl_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._ReportTestBenchControl_Toolbars_Dock_Area_Top);
            this.Name = "ReportTestBenchControl";
            this.Size = new System.Drawing.Size(287, 459);
            this.layoutMain.ResumeLayout(false);
            this.layoutMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridReports)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReports)).EndInit();
            this.layoutBottom.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.fileSystemWatcher1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel layoutMain;
        private Infragistics.Win.UltraWinGrid.UltraGrid gridReports;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtReports;
        private System.IO.FileSystemWatcher fileSystemWatcher1;
        private System.Windows.Forms.TableLayoutPanel layoutBottom;
        private Infragistics.Win.Misc.UltraButton btnRun;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _ReportTestBenchControl_Toolbars_Dock_Area_Left;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsManager ultraToolbarsManager1;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _ReportTestBenchControl_Toolbars_Dock_Area_Right;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _ReportTestBenchControl_Toolbars_Dock_Area_Bottom;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _ReportTestBenchControl_Toolbars_Dock_Area_Top;
        private Infragistics.Win.Misc.UltraButton btnNew;
    }
}
