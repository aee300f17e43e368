namespace Elvetix.Core.Win.UI.Controls {
    partial class AddNewRecipientDialog {

        private System.ComponentModel.IContainer components;

        /// <summary>
        ///  Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolTip.UltraToolTipInfo ultraToolTipInfo1 = new Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Leave blank for an auto-generated ID.", Infragistics.Win.ToolTipImage.Default, null, Infragistics.Win.DefaultableBoolean.Default);
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolTip.UltraToolTipInfo ultraToolTipInfo2 = new Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Selecting this allows you to easily add the current recipient as  an Elvetix User.", Infragistics.Win.ToolTipImage.Default, null, Infragistics.Win.DefaultableBoolean.True);
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
            this.btnOk = new Infragistics.Win.Misc.UltraButton();
            this.btnButton = new Infragistics.Win.Misc.UltraButton();
            this.txtEmpID = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.RecipVarGroupBox = new Infragistics.Win.Misc.UltraGroupBox();
            this.pnlRecipVars = new System.Windows.Forms.Panel();
            this.IDLabel = new Infragistics.Win.Misc.UltraLabel();
            this.NameLabel = new Infragistics.Win.Misc.UltraLabel();
            this.UltraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.txtLastName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtEmailAddress = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.cbAddAsUser = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.txtFirstName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.UltraToolTipManager1 = new Infragistics.Win.UltraWinToolTip.UltraToolTipManager(this.components);
            this.UltraValidator1 = new Infragistics.Win.Misc.UltraValidator(this.components);
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.UltraLabel2 = new Infragistics.Win.Misc.UltraLabel();
            this.cboTimeZones = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.ultraLabel3 = new Infragistics.Win.Misc.UltraLabel();
            this.ultraLabel4 = new Infragistics.Win.Misc.UltraLabel();
            this.opRecipientType = new Infragistics.Win.UltraWinEditors.UltraOptionSet();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmpID)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.RecipVarGroupBox)).BeginInit();
            this.RecipVarGroupBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtLastName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmailAddress)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAddAsUser)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFirstName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraValidator1)).BeginInit();
            this.TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboTimeZones)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opRecipientType)).BeginInit();
            this.SuspendLayout();
            // 
            // btnOk
            // 
            this.btnOk.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.btnOk.Location = new System.Drawing.Point(226, 510);
            this.btnOk.Name = "OkButton";
            this.btnOk.Size = new System.Drawing.Size(75, 25);
            this.btnOk.TabIndex = 30;
            this.btnOk.Text = "&OK";
            this.btnOk.Click += new System.EventHandler(this.OkButton_Click);
            // 
            // btnButton
            // 
            this.btnButton.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.btnButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnButton.Location = new System.Drawing.Point(318, 510);
            this.btnButton.Name = "CancelButton";
            this.btnButton.Size = new System.Drawing.Size(75, 25);
            this.btnButton.TabIndex = 40;
            this.btnButton.Text = "&CANCEL";
            // 
            // txtEmpID
            // 
            this.txtEmpID.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.txtEmpID.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched;
            this.TableLayoutPanel2.SetColumnSpan(this.txtEmpID, 2);
            this.txtEmpID.Location = new System.Drawing.Point(120, 65);
            this.txtEmpID.Name = "txtEmpID";
            this.txtEmpID.NullText = "ID";
            appearance1.ForeColor = System.Drawing.Color.DarkGray;
            appearance1.TextHAlignAsString = "Center";
            appearance1.TextVAlignAsString = "Middle";
            this.txtEmpID.NullTextAppearance = appearance1;
            this.txtEmpID.Size = new System.Drawing.Size(262, 19);
            this.txtEmpID.TabIndex = 1;
            ultraToolTipInfo1.ToolTipText = "Leave blank for an auto-generated ID.";
            this.UltraToolTipManager1.SetUltraToolTip(this.txtEmpID, ultraToolTipInfo1);
            this.UltraValidator1.GetValidationSettings(this.txtEmpID).NotificationSettings.Action = Infragistics.Win.Misc.NotificationAction.DisplayImmediate;
            this.UltraValidator1.GetValidationSettings(this.txtEmpID).ValidationTrigger = Infragistics.Win.Misc.ValidationTrigger.PropertyChanged;
            // 
            // RecipVarGroupBox
            // 
            this.RecipVarGroupBox.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.RecipVarGroupBox.Controls.Add(this.pnlRecipVars);
            this.RecipVarGroupBox.Location = new System.Drawing.Point(8, 175);
            this.RecipVarGroupBox.Name = "RecipVarGroupBox";
            this.RecipVarGroupBox.Size = new System.Drawing.Size(385, 329);
            this.RecipVarGroupBox.TabIndex = 1;
            this.RecipVarGroupBox.Text = "OTHER INFORMATION";
            // 
            // pnlRecipVars
            // 
            this.pnlRecipVars.AutoScroll = true;
            this.pnlRecipVars.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlRecipVars.Location = new System.Drawing.Point(3, 16);
            this.pnlRecipVars.Name = "pnlRecipVars";
            this.pnlRecipVars.Size = new System.Drawing.Size(379, 310);
            this.pnlRecipVars.TabIndex = 0;
            // 
            // IDLabel
            // 
            this.IDLabel.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance2.TextVAlignAsString = "Middle";
            this.IDLabel.Appearance = appearance2;
            this.IDLabel.Location = new System.Drawing.Point(3, 64);
            this.IDLabel.Name = "IDLabel";
            this.IDLabel.Size = new System.Drawing.Size(111, 21);
            this.IDLabel.TabIndex = 6;
            this.IDLabel.Text = "Identification ID:";
            // 
            // NameLabel
            // 
            this.NameLabel.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance3.TextVAlignAsString = "Middle";
            this.NameLabel.Appearance = appearance3;
            this.NameLabel.Location = new System.Drawing.Point(3, 91);
            this.NameLabel.Name = "NameLabel";
            this.NameLabel.Size = new System.Drawing.Size(111, 21);
            this.NameLabel.TabIndex = 7;
            this.NameLabel.Text = "Name:";
            // 
            // UltraLabel1
            // 
            this.UltraLabel1.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance4.TextVAlignAsString = "Middle";
            this.UltraLabel1.Appearance = appearance4;
            this.UltraLabel1.Location = new System.Drawing.Point(3, 118);
            this.UltraLabel1.Name = "UltraLabel1";
            this.UltraLabel1.Size = new System.Drawing.Size(111, 21);
            this.UltraLabel1.TabIndex = 8;
            this.UltraLabel1.Text = "E-Mail Address:";
            // 
            // txtLastName
            // 
            this.txtLastName.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.txtLastName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched;
            this.txtLastName.Location = new System.Drawing.Point(120, 92);
            this.txtLastName.Name = "txtLastName";
            this.txtLastName.NullText = "Last Name";
            appearance6.ForeColor = System.Drawing.Color.DarkGray;
            appearance6.TextHAlignAsString = "Center";
            appearance6.TextVAlignAsString = "Middle";
            this.txtLastName.NullTextAppearance = appearance6;
            this.txtLastName.Size = new System.Drawing.Size(118, 19);
            this.txtLastName.TabIndex = 2;
            // 
            // txtEmailAddress
            // 
            this.txtEmailAddress.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.txtEmailAddress.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched;
            this.TableLayoutPanel2.SetColumnSpan(this.txtEmailAddress, 2);
            this.txtEmailAddress.Location = new System.Drawing.Point(120, 119);
            this.txtEmailAddress.Name = "txtEmailAddress";
            this.txtEmailAddress.NullText = "E-Mail Address:";
            appearance7.ForeColor = System.Drawing.Color.DarkGray;
            appearance7.TextHAlignAsString = "Center";
            appearance7.TextVAlignAsString = "Middle";
            this.txtEmailAddress.NullTextAppearance = appearance7;
            this.txtEmailAddress.Size = new System.Drawing.Size(262, 19);
            this.txtEmailAddress.TabIndex = 4;
            // 
            // cbAddAsUser
            // 
            this.cbAddAsUser.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
            this.cbAddAsUser.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button;
            this.cbAddAsUser.Location = new System.Drawing.Point(12, 515);
            this.cbAddAsUser.Name = "cbAddAsUser";
            this.cbAddAsUser.Size = new System.Drawing.Size(92, 20);
            this.cbAddAsUser.TabIndex = 50;
            this.cbAddAsUser.Text = "Add as &User";
            ultraToolTipInfo2.Enabled = Infragistics.Win.DefaultableBoolean.True;
            ultraToolTipInfo2.ToolTipText = "Selecting this allows you to easily add the current recipient as  an Elvetix User.";
            this.UltraToolTipManager1.SetUltraToolTip(this.cbAddAsUser, ultraToolTipInfo2);
            this.cbAddAsUser.UseMnemonics = true;
            // 
            // txtFirstName
            // 
            this.txtFirstName.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.txtFirstName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched;
            this.txtFirstName.Location = new System.Drawing.Point(244, 92);
            this.txtFirstName.Name = "txtFirstName";
            this.txtFirstName.NullText = "First Name";
            appearance8.ForeColor = System.Drawing.Color.DarkGray;
            appearance8.TextHAlignAsString = "Center";
            appearance8.TextVAlignAsString = "Middle";
            this.txtFirstName.NullTextAppearance = appearance8;
            this.txtFirstName.Size = new System.Drawing.Size(138, 19);
            this.txtFirstName.TabIndex = 3;
            // 
            // UltraToolTipManager1
            // 
            this.UltraToolTipManager1.ContainingControl = this;
            // 
            // UltraValidator1
            // 
            this.UltraValidator1.Validating += new Infragistics.Win.Misc.ValidatingHandler(this.UltraValidator1_Validating);
            // 
            // TableLayoutPanel2
            // 
            this.TableLayoutPanel2.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.TableLayoutPanel2.ColumnCount = 3;
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.34711F));
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.65289F));
            this.TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143F));
            this.TableLayoutPanel2.Controls.Add(this.UltraLabel2, 0, 5);
            this.TableLayoutPanel2.Controls.Add(this.IDLabel, 0, 2);
            this.TableLayoutPanel2.Controls.Add(this.NameLabel, 0, 3);
            this.TableLayoutPanel2.Controls.Add(this.txtFirstName, 2, 3);
            this.TableLayoutPanel2.Controls.Add(this.txtEmailAddress, 1, 4);
            this.TableLayoutPanel2.Controls.Add(this.UltraLabel1, 0, 4);
            this.TableLayoutPanel2.Controls.Add(this.txtEmpID, 1, 2);
            this.TableLayoutPanel2.Controls.Add(this.txtLastName, 1, 3);
            this.TableLayoutPanel2.Controls.Add(this.cboTimeZones, 1, 5);
            this.TableLayoutPanel2.Controls.Add(this.ultraLabel3, 0, 0);
            this.TableLayoutPanel2.Controls.Add(this.ultraLabel4, 0, 1);
            this.TableLayoutPanel2.Controls.Add(this.opRecipientType, 1, 1);
            this.TableLayoutPanel2.Location = new System.Drawing.Point(8, 2);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            this.TableLayoutPanel2.RowCount = 6;
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16F));
            this.TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TableLayoutPanel2.Size = new System.Drawing.Size(385, 170);
            this.TableLayoutPanel2.TabIndex = 0;
            // 
            // UltraLabel2
            // 
            this.UltraLabel2.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance5.TextVAlignAsString = "Middle";
            this.UltraLabel2.Appearance = appearance5;
            this.UltraLabel2.Location = new System.Drawing.Point(3, 145);
            this.UltraLabel2.Name = "UltraLabel2";
            this.UltraLabel2.Size = new System.Drawing.Size(111, 22);
            this.UltraLabel2.TabIndex = 9;
            this.UltraLabel2.Text = "Time Zone:";
            // 
            // cboTimeZones
            // 
            this.cboTimeZones.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.TableLayoutPanel2.SetColumnSpan(this.cboTimeZones, 2);
            this.cboTimeZones.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown;
            this.cboTimeZones.Location = new System.Drawing.Point(120, 145);
            this.cboTimeZones.Name = "cboTimeZones";
            this.cboTimeZones.Size = new System.Drawing.Size(262, 21);
            this.cboTimeZones.TabIndex = 5;
            // 
            // ultraLabel3
            // 
            this.ultraLabel3.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance9.TextVAlignAsString = "Middle";
            this.ultraLabel3.Appearance = appearance9;
            this.TableLayoutPanel2.SetColumnSpan(this.ultraLabel3, 3);
            this.ultraLabel3.Location = new System.Drawing.Point(3, 3);
            this.ultraLabel3.Name = "ultraLabel3";
            this.ultraLabel3.Size = new System.Drawing.Size(379, 28);
            this.ultraLabel3.TabIndex = 10;
            this.ultraLabel3.Text = "This screen allows you to add a new recipient.";
            // 
            // ultraLabel4
            // 
            this.ultraLabel4.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            appearance10.TextVAlignAsString = "Middle";
            this.ultraLabel4.Appearance = appearance10;
            this.ultraLabel4.Location = new System.Drawing.Point(3, 37);
            this.ultraLabel4.Name = "ultraLabel4";
            this.ultraLabel4.Size = new System.Drawing.Size(111, 21);
            this.ultraLabel4.TabIndex = 11;
            this.ultraLabel4.Text = "Type:";
            // 
            // opRecipientType
            // 
            this.opRecipientType.Anchor = (System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right));
            this.opRecipientType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            this.TableLayoutPanel2.SetColumnSpan(this.opRecipientType, 2);
            this.opRecipientType.ItemSpacingVertical = 10;
            this.opRecipientType.Location = new System.Drawing.Point(120, 37);
            this.opRecipientType.Name = "opRecipientType";
            this.opRecipientType.Size = new System.Drawing.Size(262, 21);
            this.opRecipientType.TabIndex = 0;
            this.opRecipientType.ValueChanged += new System.EventHandler(this.opRecipientType_ValueChanged);
            // 
            // AddNewRecipientDialog
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(400, 539);
            this.Controls.Add(this.TableLayoutPanel2);
            this.Controls.Add(this.cbAddAsUser);
            this.Controls.Add(this.RecipVarGroupBox);
            this.Controls.Add(this.btnButton);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddNewRecipientDialog";
            this.ShowInTaskbar = false;
            this.Text = "Add ...";
            this.Shown += new System.EventHandler(this.AddNewRecipientDialog_Shown);
            ((System.ComponentModel.ISupportInitialize)(this.txtEmpID)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.RecipVarGroupBox)).EndInit();
            this.RecipVarGroupBox.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtLastName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmailAddress)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAddAsUser)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFirstName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.UltraValidator1)).EndInit();
            this.TableLayoutPanel2.ResumeLayout(false);
            this.TableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboTimeZones)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opRecipientType)).EndInit();
            this.ResumeLayout(false);

        }

        internal Infragistics.Win.Misc.UltraButton btnOk;
        internal Infragistics.Win.Misc.UltraButton btnButton;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtEmpID;
        internal Infragistics.Win.Misc.UltraGroupBox RecipVarGroupBox;
        internal Infragistics.Win.Misc.UltraLabel IDLabel;
        internal Infragistics.Win.Misc.UltraLabel NameLabel;
        internal Infragistics.Win.Misc.UltraLabel UltraLabel1;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtLastName;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtEmailAddress;
        internal Infragistics.Win.Misc.UltraValidator UltraValidator1;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        internal Infragistics.Win.UltraWinEditors.UltraCheckEditor cbAddAsUser;
        internal Infragistics.Win.UltraWinEditors.UltraTextEditor txtFirstName;
        internal Infragistics.Win.UltraWinToolTip.UltraToolTipManager UltraToolTipManager1;
        internal System.Windows.Forms.Panel pnlRecipVars;
        internal Infragistics.Win.Misc.UltraLabel UltraLabel2;
        internal Infragistics.Win.UltraWinEditors.UltraComboEditor cboTimeZones;
        private Infragistics.Win.Misc.UltraLabel ultraLabel3;
        private Infragistics.Win.Misc.UltraLabel ultraLabel4;
        private Infragistics.Win.UltraWinEditors.UltraOptionSet opRecipientType;
    }
}
