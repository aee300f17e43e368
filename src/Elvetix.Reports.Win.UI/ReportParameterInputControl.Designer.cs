namespace Elvetix.Reports.Win.UI
{
    partial class ReportParameterInputControl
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
            this.ultraGrid1 = new Infragistics.Win.UltraWinGrid.UltraGrid();
            ((System.ComponentModel.ISupportInitialize)(this.ultraGrid1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraGrid1
            // 
            this.ultraGrid1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraGrid1.Location = new System.Drawing.Point(0, 0);
            this.ultraGrid1.Name = "ultraGrid1";
            this.ultraGrid1.Size = new System.Drawing.Size(532, 280);
            this.ultraGrid1.TabIndex = 4;
            this.ultraGrid1.Text = "ultraGrid1";
            this.ultraGrid1.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler( this.ultraGrid1_InitializeLayout );
            this.ultraGrid1.InitializeRow += new Infragistics.Win.UltraWinGrid.InitializeRowEventHandler( this.ultraGrid1_InitializeRow );
            this.ultraGrid1.BeforeEnterEditMode += new System.ComponentModel.CancelEventHandler( this.ultraGrid1_BeforeEnterEditMode );
            this.ultraGrid1.AfterEnterEditMode += new System.EventHandler( this.ultraGrid1_AfterEnterEditMode );
            this.ultraGrid1.AfterExitEditMode += new System.EventHandler( this.ultraGrid1_AfterExitEditMode );
            this.ultraGrid1.AfterCellListCloseUp += new Infragistics.Win.UltraWinGrid.CellEventHandler( this.ultraGrid1_AfterCellListCloseUp );
            this.ultraGrid1.ClickCell += new Infragistics.Win.UltraWinGrid.ClickCellEventHandler( this.ultraGrid1_ClickCell );
            this.ultraGrid1.KeyDown += new System.Windows.Forms.KeyEventHandler( this.ultraGrid1_KeyDown );
            // 
            // ReportParameterInputControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add( this.ultraGrid1 );
            this.Name = "ReportParameterInputControl";
            this.Size = new System.Drawing.Size(532, 280);
            this.Load += new System.EventHandler( this.ReportParameterInputControl_Load );
            ((System.ComponentModel.ISupportInitialize)(this.ultraGrid1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private Infragistics.Win.UltraWinGrid.UltraGrid ultraGrid1;

    }
}
