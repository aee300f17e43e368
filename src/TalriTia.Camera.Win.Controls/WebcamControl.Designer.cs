namespace TalriTia.Camera.Win.Controls
{
    partial class WebcamControl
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
            if (disposing)
            {
                // A running preview is ended, and the display bitmap is taken from the box and
                // released unless it is the acquired photo, which the caller may still hold.
                StopPreview();
                System.Drawing.Bitmap btmp = synchronizedPictureBox1.DisplayBitmap;
                synchronizedPictureBox1.DisplayBitmap = null;
                if (btmp != _acquiredPhoto)
                    btmp?.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.synchronizedPictureBox1 = new SynchronizedPictureBox();
            this.SuspendLayout();
            // 
            // synchronizedPictureBox1
            // 
            this.synchronizedPictureBox1.Cursor = System.Windows.Forms.Cursors.Hand;
            this.synchronizedPictureBox1.DisplayBitmap = null;
            this.synchronizedPictureBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.synchronizedPictureBox1.Location = new System.Drawing.Point(0, 0);
            this.synchronizedPictureBox1.Name = "synchronizedPictureBox1";
            this.synchronizedPictureBox1.ShowFPS = false;
            this.synchronizedPictureBox1.Size = new System.Drawing.Size(304, 243);
            this.synchronizedPictureBox1.TabIndex = 0;
            this.synchronizedPictureBox1.Text = "synchronizedPictureBox1";
            this.synchronizedPictureBox1.MouseClick += new System.Windows.Forms.MouseEventHandler(this.synchronizedPictureBox1_MouseClick);
            // 
            // WebcamControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.synchronizedPictureBox1);
            this.Name = "WebcamControl";
            this.Size = new System.Drawing.Size(304, 243);
            this.Load += new System.EventHandler(this.WebcamControl_Load);
            this.ResumeLayout(false);
        }

        #endregion

        private SynchronizedPictureBox synchronizedPictureBox1;
    }
}
