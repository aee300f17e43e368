/*
 * A modal dialog collects a server name, port and protocol, exposes them through properties, and
 * can probe the server before the caller accepts. The test handler clones the shared proxy
 * settings, overlays the typed name and port, and asks the service for its information. Success
 * shows a message box; any exception opens an error dialog with the exception's type and message.
 * OK and Cancel close the dialog with their DialogResult, so the caller reads the properties after
 * ShowDialog returns OK.
 */
using System;
using System.Text;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Elvetix.Desktop.Core;
using Elvetix.Desktop.Core.Legacy;
using Elvetix.Desktop.WebClient.Legacy;
using Elvetix.Desktop.WebClient.Legacy.Clients;
using Elvetix.Wcf.Client;

namespace Elvetix.Core.Win.UI.Controls
{
	public class ServerConfigurationDialog : Form
	{
		private System.ComponentModel.IContainer components;
		public UltraComboEditor ProtocolComboBox;
		public UltraLabel ProtocolLabel;
		public UltraLabel PortLabel;
		public UltraTextEditor txtServerName;
		public UltraLabel ServerLabel;
		public UltraButton btnOK;
		public UltraButton btnTestConnection;
		public UltraButton btnCancel;
		private UltraNumericEditor portEditor;
		private TableLayoutPanel TableLayoutPanel1;
		private TableLayoutPanel TableLayoutPanel2;
		public UltraLabel lblCaption;

		public string Message_Connection_Successful { get; set; } = "Connection Successful!";
		public string Message_Connection_Failed { get; set; } = "Connection Failed!";

		public ServerConfigurationDialog()
		{
			InitializeComponent();
			this.txtServerName.AccessibleName = "Server";
			this.portEditor.AccessibleName = "Server Port";

			this.ProtocolComboBox.AccessibleName = "Server Protocol";


			this.btnTestConnection.StyleSetName = "PrimaryButton";
			this.btnOK.StyleSetName = "PrimaryButton";

			this.ProtocolComboBox.Items.Add(CommunicationProtocol.Tcp, CommunicationProtocol.Tcp.ToString());
			this.ProtocolComboBox.Items.Add(CommunicationProtocol.Https, CommunicationProtocol.Https.ToString());

			// Preselects Tcp so the CommProtocol getter, which casts the combo's Value, has an
			// item value to return before the user picks one.
			this.CommProtocol = CommunicationProtocol.Tcp;

			InitResourceStrings();
		}

		private void InitResourceStrings()
		{
		}

		public string ServerName
		{
			get { return txtServerName.Text; }
			set { txtServerName.Text = value; }
		}

		public int ServerPort
		{
			// Convert.ToInt32 unboxes the editor's value; a null Value converts to 0.
			get { return Convert.ToInt32(portEditor.Value); }
			set { portEditor.Value = value; }
		}

		public CommunicationProtocol CommProtocol
		{
			get { return ((CommunicationProtocol)this.ProtocolComboBox.Value); }
			set { this.ProtocolComboBox.Value = value; }
		}

		private void btnTestConnection_Click(object sender, EventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;

				var client = new IntraLoginWebClient();

				// The name and port edits below go to the object returned by Clone, not to the
				// shared Instance.
				var props = (IntraServiceProxyProperties)IntraServiceProxyProperties.Instance.Clone();

				props.ServerName = this.ServerName;
				props.ServerPort = ServerPort;
				client.Properties = props.ToIntraWebRequestProperties();

				// Any failure surfaces as an exception and lands in the catch; reaching the next
				// line is the only success signal.
				client.GetServiceInformation();

				MessageBox.Show(this.Message_Connection_Successful, this.Message_Connection_Successful, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
			catch (Exception ex)
			{
				using (var form = new ErrorMessageDialog())
				{
					form.StartPosition = FormStartPosition.CenterParent;
					form.Error = ex;
					form.Caption = this.Message_Connection_Failed;
					form.Message = this.Message_Connection_Failed;
					form.DetailedErrorMessage = SerializeException(ex);
					form.ShowDialog(this);
				}
			}
			finally
			{
				// Restores the cursor after either outcome, including after the error dialog is
				// closed.
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// An InvalidOperationException with message "x" yields "InvalidOperationException", an
		/// empty line, then "x"; stack trace and inner exceptions are left out.
		/// </summary>
		private static string SerializeException(Exception ex)
		{
			var sb = new StringBuilder();
			sb.AppendLine(ex.GetType().Name);
			sb.AppendLine();
			sb.AppendLine(ex.Message);
			return sb.ToString();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
			this.ProtocolComboBox = new UltraComboEditor();
			this.ProtocolLabel = new UltraLabel();
			this.PortLabel = new UltraLabel();
			this.txtServerName = new UltraTextEditor();
			this.ServerLabel = new UltraLabel();
			this.btnOK = new UltraButton();
			this.btnTestConnection = new UltraButton();
			this.btnCancel = new UltraButton();
			this.portEditor = new UltraNumericEditor();
			this.TableLayoutPanel1 = new TableLayoutPanel();
			this.TableLayoutPanel2 = new TableLayoutPanel();
			this.lblCaption = new UltraLabel();
			((System.ComponentModel.ISupportInitialize)(this.ProtocolComboBox)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtServerName)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.portEditor)).BeginInit();
			this.TableLayoutPanel1.SuspendLayout();
			this.TableLayoutPanel2.SuspendLayout();
			this.SuspendLayout();
			// 
			// ProtocolComboBox
			// 
			this.ProtocolComboBox.Anchor = AnchorStyles.Left;
			this.ProtocolComboBox.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append;
			this.ProtocolComboBox.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown;
			this.ProtocolComboBox.Location = new System.Drawing.Point(74, 84);
			this.ProtocolComboBox.Name = "ProtocolComboBox";
			this.ProtocolComboBox.Size = new System.Drawing.Size(100, 21);
			this.ProtocolComboBox.TabIndex = 5;
			// 
			// ProtocolLabel
			// 
			this.ProtocolLabel.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			appearance1.TextVAlignAsString = "Middle";
			this.ProtocolLabel.Appearance = appearance1;
			this.ProtocolLabel.Location = new System.Drawing.Point(3, 84);
			this.ProtocolLabel.Name = "ProtocolLabel";
			this.ProtocolLabel.Size = new System.Drawing.Size(65, 21);
			this.ProtocolLabel.TabIndex = 39;
			this.ProtocolLabel.Text = "Protocol:";
			// 
			// PortLabel
			// 
			this.PortLabel.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			appearance2.TextVAlignAsString = "Middle";
			this.PortLabel.Appearance = appearance2;
			this.PortLabel.Location = new System.Drawing.Point(3, 57);
			this.PortLabel.Name = "PortLabel";
			this.PortLabel.Size = new System.Drawing.Size(65, 21);
			this.PortLabel.TabIndex = 34;
			this.PortLabel.Text = "Port:";
			// 
			// txtServerName
			// 
			this.txtServerName.Anchor = AnchorStyles.Left | AnchorStyles.Right;
			this.txtServerName.Location = new System.Drawing.Point(74, 30);
			this.txtServerName.Name = "txtServerName";
			this.txtServerName.Size = new System.Drawing.Size(261, 21);
			this.txtServerName.TabIndex = 1;
			// 
			// ServerLabel
			// 
			this.ServerLabel.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			appearance3.TextVAlignAsString = "Middle";
			this.ServerLabel.Appearance = appearance3;
			this.ServerLabel.Location = new System.Drawing.Point(3, 30);
			this.ServerLabel.Name = "ServerLabel";
			this.ServerLabel.Size = new System.Drawing.Size(65, 21);
			this.ServerLabel.TabIndex = 38;
			this.ServerLabel.Text = "Server:";
			// 
			// btnOK
			// 
			this.btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.btnOK.DialogResult = DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(3, 5);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(83, 29);
			this.btnOK.TabIndex = 12;
			this.btnOK.Text = "&OK";
			// 
			// btnTestConnection
			// 
			this.btnTestConnection.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.btnTestConnection.Location = new System.Drawing.Point(229, 111);
			this.btnTestConnection.Name = "btnTestConnection";
			this.btnTestConnection.Size = new System.Drawing.Size(106, 29);
			this.btnTestConnection.TabIndex = 10;
			this.btnTestConnection.Text = "&Test Connection";
			this.btnTestConnection.Click += new EventHandler(this.btnTestConnection_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.btnCancel.DialogResult = DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(92, 5);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(84, 29);
			this.btnCancel.TabIndex = 14;
			this.btnCancel.Text = "&Cancel";
			// 
			// portEditor
			// 
			this.portEditor.Anchor = AnchorStyles.Left;
			this.portEditor.Location = new System.Drawing.Point(74, 57);
			this.portEditor.MaxValue = 65536;
			this.portEditor.MinValue = 0;
			this.portEditor.Name = "portEditor";
			this.portEditor.PromptChar = ' ';
			this.portEditor.Size = new System.Drawing.Size(100, 21);
			this.portEditor.TabIndex = 3;
			// 
			// TableLayoutPanel1
			// 
			this.TableLayoutPanel1.ColumnCount = 2;
			this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 21.00592F));
			this.TableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 78.99408F));
			this.TableLayoutPanel1.Controls.Add(this.ServerLabel, 0, 1);
			this.TableLayoutPanel1.Controls.Add(this.portEditor, 1, 2);
			this.TableLayoutPanel1.Controls.Add(this.PortLabel, 0, 2);
			this.TableLayoutPanel1.Controls.Add(this.ProtocolLabel, 0, 3);
			this.TableLayoutPanel1.Controls.Add(this.btnTestConnection, 1, 4);
			this.TableLayoutPanel1.Controls.Add(this.txtServerName, 1, 1);
			this.TableLayoutPanel1.Controls.Add(this.ProtocolComboBox, 1, 3);
			this.TableLayoutPanel1.Controls.Add(this.TableLayoutPanel2, 1, 5);
			this.TableLayoutPanel1.Controls.Add(this.lblCaption, 0, 0);
			this.TableLayoutPanel1.Dock = DockStyle.Fill;
			this.TableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			this.TableLayoutPanel1.RowCount = 6;
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 20F));
			this.TableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 20F));
			this.TableLayoutPanel1.Size = new System.Drawing.Size(338, 181);
			this.TableLayoutPanel1.TabIndex = 40;
			// 
			// TableLayoutPanel2
			// 
			this.TableLayoutPanel2.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
			this.TableLayoutPanel2.ColumnCount = 2;
			this.TableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
			this.TableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
			this.TableLayoutPanel2.Controls.Add(this.btnOK, 0, 0);
			this.TableLayoutPanel2.Controls.Add(this.btnCancel, 1, 0);
			this.TableLayoutPanel2.Location = new System.Drawing.Point(159, 144);
			this.TableLayoutPanel2.Margin = new Padding(0);
			this.TableLayoutPanel2.Name = "TableLayoutPanel2";
			this.TableLayoutPanel2.RowCount = 1;
			this.TableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
			this.TableLayoutPanel2.Size = new System.Drawing.Size(179, 37);
			this.TableLayoutPanel2.TabIndex = 40;
			// 
			// lblCaption
			// 
			this.lblCaption.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			appearance4.TextVAlignAsString = "Middle";
			this.lblCaption.Appearance = appearance4;
			this.TableLayoutPanel1.SetColumnSpan(this.lblCaption, 2);
			this.lblCaption.Location = new System.Drawing.Point(3, 3);
			this.lblCaption.Name = "UltraLabel1";
			this.lblCaption.Size = new System.Drawing.Size(332, 21);
			this.lblCaption.TabIndex = 41;
			this.lblCaption.Text = "Specify the connection information for the ZenneRix Service.";
			// 
			// ServerConfigurationDialog
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(338, 181);
			this.Controls.Add(this.TableLayoutPanel1);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.Name = "ServerConfigurationDialog";
			this.Text = "Server Connection Settings";
			((System.ComponentModel.ISupportInitialize)(this.ProtocolComboBox)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtServerName)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.portEditor)).EndInit();
			this.TableLayoutPanel1.ResumeLayout(false);
			this.TableLayoutPanel1.PerformLayout();
			this.TableLayoutPanel2.ResumeLayout(false);
			this.ResumeLayout(false);
		}
	}
}
