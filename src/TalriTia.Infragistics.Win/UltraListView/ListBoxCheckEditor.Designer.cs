namespace TalriTia.Infragistics.Win.UltraListView
{
    partial class ListBoxCheckEditor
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

        private void InitializeComponent()
        {
            this.ultraListView1 = new global::Infragistics.Win.UltraWinListView.UltraListView();
            ((System.ComponentModel.ISupportInitialize)(this.ultraListView1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraListView1
            // 
            this.ultraListView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraListView1.Location = new System.Drawing.Point(0, 0);
            this.ultraListView1.Name = "ultraListView1";
            this.ultraListView1.Size = new System.Drawing.Size(150, 150);
            this.ultraListView1.TabIndex = 0;
            this.ultraListView1.Text = "ultraListView1";
            this.ultraListView1.ItemActivating += new global::Infragistics.Win.UltraWinListView.ItemActivatingEventHandler(this.ultraListView1_ItemActivating);
            this.ultraListView1.ToolTipDisplaying += new global::Infragistics.Win.UltraWinListView.ToolTipDisplayingEventHandler(this.ultraListView1_ToolTipDisplaying);
            this.ultraListView1.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ultraListView1_MouseClick);
            // 
            // ListBoxCheckEditor
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ultraListView1);
            this.Name = "ListBoxCheckEditor";
            this.Load += new System.EventHandler(this.ListBoxCheckEditor_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ultraListView1)).EndInit();
            this.ResumeLayout(false);
        }

        private global::Infragistics.Win.UltraWinListView.UltraListView ultraListView1;
    }
}
