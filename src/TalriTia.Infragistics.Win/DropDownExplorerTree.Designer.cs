using Infragistics.Win.UltraWinEditors;

namespace TalriTia.Infragistics.Win
{
    partial class DropDownExplorerTree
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
            DropDownEditorButton dropDownEditorButton1 = new DropDownEditorButton("FolderTree");
            this.UltraTextEditor1 = new UltraTextEditor();
            ((System.ComponentModel.ISupportInitialize)(this.UltraTextEditor1)).BeginInit();
            this.SuspendLayout();
            // 
            // UltraTextEditor1
            // 
            dropDownEditorButton1.Key = "FolderTree";
            this.UltraTextEditor1.ButtonsRight.Add(dropDownEditorButton1);
            this.UltraTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.UltraTextEditor1.Location = new System.Drawing.Point(0, 0);
            this.UltraTextEditor1.Name = "UltraTextEditor1";
            this.UltraTextEditor1.Size = new System.Drawing.Size(184, 21);
            this.UltraTextEditor1.TabIndex = 0;
            this.UltraTextEditor1.ControlAdded += new System.Windows.Forms.ControlEventHandler(this.UltraTextEditor1_ControlAdded);
            this.UltraTextEditor1.Resize += new System.EventHandler(this.DropDownExplorerTree_Resize);
            this.UltraTextEditor1.ControlRemoved += new System.Windows.Forms.ControlEventHandler(this.UltraTextEditor1_ControlRemoved);
            this.UltraTextEditor1.BeforeEditorButtonDropDown += new BeforeEditorButtonDropDownEventHandler(this.txtSaveTo_BeforeEditorButtonDropDown);
            // 
            // DropDownExplorerTree
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.UltraTextEditor1);
            this.Name = "DropDownExplorerTree";
            this.Size = new System.Drawing.Size(184, 21);
            ((System.ComponentModel.ISupportInitialize)(this.UltraTextEditor1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        internal UltraTextEditor UltraTextEditor1;
    }
}
