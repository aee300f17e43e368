namespace TalriTia.Infragistics.Win.UltraGroupedDropDownList
{
    partial class UltraGroupedDropDownList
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
            this.components = new System.ComponentModel.Container();
            global::Infragistics.Win.UltraWinEditors.DropDownEditorButton dropDownEditorButton1 = new global::Infragistics.Win.UltraWinEditors.DropDownEditorButton("drop");
            this.ultraTextEditor1 = new global::Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.timerReopenDelay = new System.Windows.Forms.Timer(this.components);
            this.ultraToolbarsManager1 = new global::Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.ultraTextEditor1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraTextEditor1
            //
            dropDownEditorButton1.Key = "drop";
            this.ultraTextEditor1.ButtonsRight.Add(dropDownEditorButton1);
            this.ultraTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraTextEditor1.Location = new System.Drawing.Point(0, 0);
            this.ultraTextEditor1.Margin = new System.Windows.Forms.Padding(0);
            this.ultraTextEditor1.Name = "ultraTextEditor1";
            this.ultraTextEditor1.Size = new System.Drawing.Size(252, 21);
            this.ultraTextEditor1.TabIndex = 0;
            this.ultraTextEditor1.BeforeEnterEditMode += new System.ComponentModel.CancelEventHandler(this.ultraTextEditor1_BeforeEnterEditMode);
            this.ultraTextEditor1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ultraTextEditor1_KeyDown);
            this.ultraTextEditor1.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ultraTextEditor1_MouseClick);
            this.ultraTextEditor1.Resize += new System.EventHandler(this.ultraTextEditor1_Resize);
            // 
            // timerReopenDelay
            //
            this.timerReopenDelay.Tick += new System.EventHandler(this.timerReopenDelay_Tick);
            // 
            // ultraToolbarsManager1
            // 
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            //
            // UltraGroupedDropDownList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ultraTextEditor1);
            this.Name = "UltraGroupedDropDownList";
            this.Size = new System.Drawing.Size(252, 41);
            this.Resize += new System.EventHandler(this.UltraGroupedDropDownList_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.ultraTextEditor1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private global::Infragistics.Win.UltraWinEditors.UltraTextEditor ultraTextEditor1;
        private System.Windows.Forms.Timer timerReopenDelay;
        private global::Infragistics.Win.UltraWinToolbars.UltraToolbarsManager ultraToolbarsManager1;
    }
}
