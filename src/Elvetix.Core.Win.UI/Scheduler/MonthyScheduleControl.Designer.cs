namespace Elvetix.Core.Win.UI.Scheduler
{
    partial class MonthyScheduleControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.cboDaysOfMonth = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.cboMonths = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.rbDays = new System.Windows.Forms.RadioButton();
            this.rbOn = new System.Windows.Forms.RadioButton();
            this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.cboOnDays = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.cboOnWeek = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboDaysOfMonth)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboMonths)).BeginInit();
            this.tableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboOnDays)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboOnWeek)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.cboDaysOfMonth, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.ultraLabel1, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.cboMonths, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.rbDays, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.rbOn, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.tableLayoutPanel2, 1, 2);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 3;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(335, 122);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // cboDaysOfMonth
            // 
            this.cboDaysOfMonth.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cboDaysOfMonth.Location = new System.Drawing.Point(69, 49);
            this.cboDaysOfMonth.Name = "cboDaysOfMonth";
            this.cboDaysOfMonth.Size = new System.Drawing.Size(138, 21);
            this.cboDaysOfMonth.TabIndex = 5;
            // 
            // ultraLabel1
            // 
            this.ultraLabel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance1.TextVAlignAsString = "Middle";
            this.ultraLabel1.Appearance = appearance1;
            this.ultraLabel1.Location = new System.Drawing.Point(3, 3);
            this.ultraLabel1.Name = "ultraLabel1";
            this.ultraLabel1.Size = new System.Drawing.Size(60, 34);
            this.ultraLabel1.TabIndex = 0;
            this.ultraLabel1.Text = "Months:";
            // 
            // cboMonths
            // 
            this.cboMonths.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cboMonths.Location = new System.Drawing.Point(69, 9);
            this.cboMonths.Name = "cboMonths";
            this.cboMonths.Size = new System.Drawing.Size(221, 21);
            this.cboMonths.TabIndex = 1;
            // 
            // rbDays
            // 
            this.rbDays.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.rbDays.AutoSize = true;
            this.rbDays.Location = new System.Drawing.Point(3, 51);
            this.rbDays.Name = "rbDays";
            this.rbDays.Size = new System.Drawing.Size(52, 17);
            this.rbDays.TabIndex = 2;
            this.rbDays.TabStop = true;
            this.rbDays.Text = "Days:";
            this.rbDays.UseVisualStyleBackColor = true;
            this.rbDays.CheckedChanged += new System.EventHandler(this.scheduleType_CheckedChanged);
            // 
            // rbOn
            // 
            this.rbOn.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.rbOn.AutoSize = true;
            this.rbOn.Location = new System.Drawing.Point(3, 92);
            this.rbOn.Name = "rbOn";
            this.rbOn.Size = new System.Drawing.Size(42, 17);
            this.rbOn.TabIndex = 3;
            this.rbOn.TabStop = true;
            this.rbOn.Text = "On:";
            this.rbOn.UseVisualStyleBackColor = true;
            this.rbOn.CheckedChanged += new System.EventHandler(this.scheduleType_CheckedChanged);
            // 
            // tableLayoutPanel2
            // 
            this.tableLayoutPanel2.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanel2.ColumnCount = 2;
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 39.77695F));
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.22305F));
            this.tableLayoutPanel2.Controls.Add(this.cboOnDays, 0, 0);
            this.tableLayoutPanel2.Controls.Add(this.cboOnWeek, 0, 0);
            this.tableLayoutPanel2.Location = new System.Drawing.Point(66, 80);
            this.tableLayoutPanel2.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            this.tableLayoutPanel2.RowCount = 1;
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel2.Size = new System.Drawing.Size(269, 42);
            this.tableLayoutPanel2.TabIndex = 4;
            // 
            // cboOnDays
            // 
            this.cboOnDays.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cboOnDays.Location = new System.Drawing.Point(109, 10);
            this.cboOnDays.Name = "cboOnDays";
            this.cboOnDays.Size = new System.Drawing.Size(138, 21);
            this.cboOnDays.TabIndex = 7;
            // 
            // cboOnWeek
            // 
            this.cboOnWeek.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cboOnWeek.Location = new System.Drawing.Point(3, 10);
            this.cboOnWeek.Name = "cboOnWeek";
            this.cboOnWeek.Size = new System.Drawing.Size(100, 21);
            this.cboOnWeek.TabIndex = 6;
            // 
            // MonthyScheduleControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Name = "MonthyScheduleControl";
            this.Size = new System.Drawing.Size(335, 122);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboDaysOfMonth)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboMonths)).EndInit();
            this.tableLayoutPanel2.ResumeLayout(false);
            this.tableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboOnDays)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboOnWeek)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private Infragistics.Win.Misc.UltraLabel ultraLabel1;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cboDaysOfMonth;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cboMonths;
        private System.Windows.Forms.RadioButton rbDays;
        private System.Windows.Forms.RadioButton rbOn;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cboOnDays;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cboOnWeek;
    }
}
