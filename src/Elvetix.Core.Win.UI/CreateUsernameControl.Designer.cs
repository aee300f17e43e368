namespace Elvetix.Core.Win.UI {
    partial class CreateUsernameControl {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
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
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolTip.UltraToolTipInfo ttCbChange = new Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Check this box if you want the user to change their password when they next log in.", Infragistics.Win.ToolTipImage.Default, null, Infragistics.Win.DefaultableBoolean.Default);
            Infragistics.Win.Appearance lblPasswordReqs = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblUsername = new Infragistics.Win.Misc.UltraLabel();
            this.PasswordLabel = new Infragistics.Win.Misc.UltraLabel();
            this.cbChangePassword = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.txtUsername = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtPassword = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtConfirmPassword = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.UltraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.lblPasswordReqsDesc = new Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel();
            this.UltraValidator1 = new Infragistics.Win.Misc.UltraValidator(this.components);
            this.UltraToolTipManager1 = new Infragistics.Win.UltraWinToolTip.UltraToolTipManager(this.components);
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbChangePassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUsername)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConfirmPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraValidator1)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.34483F));
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.65517F));
            this.TableLayoutPanel1.Controls.Add(this.lblUsername, 0, 1);
            this.TableLayoutPanel1.Controls.Add(this.PasswordLabel, 0, 2);
            this.TableLayoutPanel1.Controls.Add(this.cbChangePassword, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.txtUsername, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.txtPassword, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.txtConfirmPassword, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.UltraLabel1, 0, 3);
            this.TableLayoutPanel1.Controls.Add(this.lblPasswordReqsDesc, 0, 0);
            this.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 5;
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32F));
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32F));
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32F));
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.TableLayoutPanel1.Size = new System.Drawing.Size(300, 223);
            this.TableLayoutPanel1.TabIndex = 0;
            // 
            // lblUsername
            // 
            this.lblUsername.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            appearance1.TextVAlignAsString = "Middle";
            this.lblUsername.Appearance = appearance1;
            this.lblUsername.BackColorInternal = System.Drawing.Color.Transparent;
            this.lblUsername.Location = new System.Drawing.Point(3, 107);
            this.lblUsername.Name = "lblUsername";
            this.lblUsername.Size = new System.Drawing.Size(115, 22);
            this.lblUsername.TabIndex = 9;
            this.lblUsername.Text = "*Username:";
            // 
            // PasswordLabel
            // 
            this.PasswordLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            appearance2.TextVAlignAsString = "Middle";
            this.PasswordLabel.Appearance = appearance2;
            this.PasswordLabel.BackColorInternal = System.Drawing.Color.Transparent;
            this.PasswordLabel.Location = new System.Drawing.Point(3, 139);
            this.PasswordLabel.Name = "PasswordLabel";
            this.PasswordLabel.Size = new System.Drawing.Size(115, 22);
            this.PasswordLabel.TabIndex = 10;
            this.PasswordLabel.Text = "*Password:";
            // 
            // cbChangePassword
            // 
            this.cbChangePassword.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cbChangePassword.Location = new System.Drawing.Point(124, 201);
            this.cbChangePassword.Name = "cbChangePassword";
            this.cbChangePassword.Size = new System.Drawing.Size(173, 19);
            this.cbChangePassword.TabIndex = 4;
            this.cbChangePassword.Text = "Change Password";
            ttCbChange.ToolTipText = "Check this box if you want the user to change their password when they next log i" +
    "n.";
            this.UltraToolTipManager1.SetUltraToolTip(this.cbChangePassword, ttCbChange);
            // 
            // txtUsername
            // 
            this.txtUsername.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.txtUsername.Location = new System.Drawing.Point(124, 107);
            this.txtUsername.Name = "txtUsername";
            this.txtUsername.Size = new System.Drawing.Size(173, 21);
            this.txtUsername.TabIndex = 1;
            // 
            // txtPassword
            // 
            this.txtPassword.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPassword.Location = new System.Drawing.Point(124, 139);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(173, 21);
            this.txtPassword.TabIndex = 2;
            // 
            // txtConfirmPassword
            // 
            this.txtConfirmPassword.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.txtConfirmPassword.Location = new System.Drawing.Point(124, 171);
            this.txtConfirmPassword.Name = "txtConfirmPassword";
            this.txtConfirmPassword.PasswordChar = '*';
            this.txtConfirmPassword.Size = new System.Drawing.Size(173, 21);
            this.txtConfirmPassword.TabIndex = 3;
            // 
            // UltraLabel1
            // 
            this.UltraLabel1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            appearance3.TextVAlignAsString = "Middle";
            this.UltraLabel1.Appearance = appearance3;
            this.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent;
            this.UltraLabel1.Location = new System.Drawing.Point(3, 171);
            this.UltraLabel1.Name = "UltraLabel1";
            this.UltraLabel1.Size = new System.Drawing.Size(115, 22);
            this.UltraLabel1.TabIndex = 22;
            this.UltraLabel1.Text = "*Confirm Password:";
            // 
            // lblPasswordReqsDesc
            // 
            this.lblPasswordReqsDesc.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            lblPasswordReqs.TextVAlignAsString = "Middle";
            this.lblPasswordReqsDesc.Appearance = lblPasswordReqs;
            this.TableLayoutPanel1.SetColumnSpan(this.lblPasswordReqsDesc, 2);
            this.lblPasswordReqsDesc.Location = new System.Drawing.Point(3, 3);
            this.lblPasswordReqsDesc.Name = "lblPasswordReqsDesc";
            this.lblPasswordReqsDesc.Size = new System.Drawing.Size(294, 96);
            this.lblPasswordReqsDesc.TabIndex = 23;
            this.lblPasswordReqsDesc.TabStop = true;
            this.lblPasswordReqsDesc.Value = "ultraFormattedLinkLabel1";
            // 
            // UltraValidator1
            // 
            this.UltraValidator1.NotificationSettings.Action = Infragistics.Win.Misc.NotificationAction.MessageBox;
            this.UltraValidator1.ValidationTrigger = Infragistics.Win.Misc.ValidationTrigger.LostFocus;
            // 
            // UltraToolTipManager1
            // 
            this.UltraToolTipManager1.ContainingControl = this;
            // 
            // CreateUsernameControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Name = "CreateUsernameControl";
            this.Size = new System.Drawing.Size(300, 223);
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbChangePassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUsername)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConfirmPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraValidator1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal Infragistics.Win.Misc.UltraLabel lblUsername;
        internal Infragistics.Win.Misc.UltraLabel PasswordLabel;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor cbChangePassword;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtUsername;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtPassword;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtConfirmPassword;
        internal Infragistics.Win.Misc.UltraLabel UltraLabel1;
        internal Infragistics.Win.Misc.UltraValidator UltraValidator1;
        internal Infragistics.Win.UltraWinToolTip.UltraToolTipManager UltraToolTipManager1;
        private Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel lblPasswordReqsDesc;
    }
}
