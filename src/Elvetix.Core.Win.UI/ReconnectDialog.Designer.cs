namespace Elvetix.Core.Win.UI
{
	partial class ReconnectDialog
	{
		private System.ComponentModel.IContainer components;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
			this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.lblReconnectTime = new Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel();
			this.btnExit = new Infragistics.Win.Misc.UltraButton();
			this.btnReconnect = new Infragistics.Win.Misc.UltraButton();
			this.keepAliveTimer = new System.Windows.Forms.Timer(this.components);
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// ultraLabel1
			// 
			appearance1.Image = global::Elvetix.Core.Win.UI.Properties.Resources.ZenneRixServerService_Disconnected_48x48;
			appearance1.TextHAlignAsString = "Center";
			appearance1.TextVAlignAsString = "Middle";
			this.ultraLabel1.Appearance = appearance1;
			this.ultraLabel1.ImageSize = new System.Drawing.Size(48, 48);
			this.ultraLabel1.Location = new System.Drawing.Point(0, 0);
			this.ultraLabel1.Name = "ultraLabel1";
			this.ultraLabel1.Size = new System.Drawing.Size(446, 55);
			this.ultraLabel1.TabIndex = 0;
			this.ultraLabel1.Text = "The connection was lost to the remote server.  You have the following options:";
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.ColumnCount = 3;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.5F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.5F));
			this.tableLayoutPanel1.Controls.Add(this.lblReconnectTime, 0, 0);
			this.tableLayoutPanel1.Controls.Add(this.btnExit, 2, 0);
			this.tableLayoutPanel1.Controls.Add(this.btnReconnect, 1, 0);
			this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 62);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 1;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(458, 32);
			this.tableLayoutPanel1.TabIndex = 2;
			// 
			// lblReconnectTime
			// 
			this.lblReconnectTime.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			appearance2.TextHAlignAsString = "Center";
			appearance2.TextVAlignAsString = "Middle";
			this.lblReconnectTime.Appearance = appearance2;
			this.lblReconnectTime.Location = new System.Drawing.Point(3, 3);
			this.lblReconnectTime.Name = "lblReconnectTime";
			this.lblReconnectTime.Size = new System.Drawing.Size(200, 26);
			this.lblReconnectTime.TabIndex = 3;
			this.lblReconnectTime.TabStop = true;
			this.lblReconnectTime.Value = "Auto Reconnect in <b>{0}</b> seconds";
			// 
			// btnExit
			// 
			this.btnExit.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			appearance3.Image = global::Elvetix.Core.Win.UI.Properties.Resources.Exit_Small;
			this.btnExit.Appearance = appearance3;
			this.btnExit.Location = new System.Drawing.Point(334, 3);
			this.btnExit.Name = "btnExit";
			this.btnExit.Size = new System.Drawing.Size(121, 26);
			this.btnExit.TabIndex = 3;
			this.btnExit.Text = "Exit ZenneRix";
			this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
			// 
			// btnReconnect
			// 
			this.btnReconnect.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			appearance4.Image = global::Elvetix.Core.Win.UI.Properties.Resources.Reconnect_16x16;
			this.btnReconnect.Appearance = appearance4;
			this.btnReconnect.Location = new System.Drawing.Point(209, 3);
			this.btnReconnect.Name = "btnReconnect";
			this.btnReconnect.Size = new System.Drawing.Size(119, 26);
			this.btnReconnect.TabIndex = 2;
			this.btnReconnect.Text = "Reconnect Now";
			this.btnReconnect.Click += new System.EventHandler(this.btnReconnect_Click);
			// 
			// keepAliveTimer
			// 
			this.keepAliveTimer.Tick += new System.EventHandler(this.keepAliveTimer_Tick);
			// 
			// ReconnectDialog
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.White;
			this.ClientSize = new System.Drawing.Size(458, 94);
			this.Controls.Add(this.tableLayoutPanel1);
			this.Controls.Add(this.ultraLabel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ReconnectDialog";
			this.Text = "Attempting to Reconnect...";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReconnectDialog_FormClosing);
			this.Load += new System.EventHandler(this.ReconnectDialog_Load);
			this.Shown += new System.EventHandler(this.ReconnectDialog_Shown);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion

		private Infragistics.Win.Misc.UltraLabel ultraLabel1;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		private Infragistics.Win.Misc.UltraButton btnExit;
		private Infragistics.Win.Misc.UltraButton btnReconnect;
		private System.Windows.Forms.Timer keepAliveTimer;
		private Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel lblReconnectTime;
	}
}
