/*
 * Pairs a ReportParameterInputControl, which holds the parameter definitions, the entered values
 * and the loaded report, with a combo box of export formats taken from ReportExportFormatDialog.
 * The dialog closes with OK only after the control validates its values.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Elvetix.Contracts.Data.Reports;
using TalriTia.Reports.Sql;

namespace Elvetix.Reports.Win.UI
{
	/// <summary>
	/// Prompts for the values of a report's parameters and the format it is run to.
	/// </summary>
	public class ReportParameterInputDialog : Form
	{
		private ReportParameterInputControl parameterInputControl;
		private ComboBox comboExportFormat;
		private Button btnOK;
		private Button btnCancel;

		public ReportParameterInputDialog(int profileId, ReportType reportType, string reportName)
		{
			InitializeComponent();
			this.Text = "Report Parameters - " + reportName;
			this.parameterInputControl.ProfileId = profileId;
			foreach (ReportExportFormatType format in ReportExportFormatDialog.GetExportFormats(reportType))
			{
				this.comboExportFormat.Items.Add(format);
			}
			// The first format starts selected. An empty format list would make this assignment
			// throw.
			this.comboExportFormat.SelectedIndex = 0;
		}

		/// <summary>
		/// The chosen format; setting a format the list lacks keeps the current choice.
		/// </summary>
		public ReportExportFormatType ReportExportFormatType
		{
			get { return (ReportExportFormatType)this.comboExportFormat.SelectedItem; }
			set
			{
				// Items hold boxed enum values, and Contains compares them by value, so an enum
				// argument finds its entry.
				if (this.comboExportFormat.Items.Contains(value))
					this.comboExportFormat.SelectedItem = value;
			}
		}

		public ReportParameterFieldDefinition[] ReportParameterDefinitions
		{
			get { return this.parameterInputControl.ReportParameterDefinitions; }
			set { this.parameterInputControl.ReportParameterDefinitions = value; }
		}

		public ReportParameterInputValue[] ReportParameterInputValues
		{
			get { return this.parameterInputControl.ReportParameterInputValues; }
		}

		/// <summary>
		/// The loaded report, used to refresh the values of dependent parameters.
		/// </summary>
		internal Report SsrsReport
		{
			get { return this.parameterInputControl.SsrsReport; }
			set { this.parameterInputControl.SsrsReport = value; }
		}

		private void btnOK_Click(object sender, EventArgs e)
		{
			// OK has no DialogResult of its own, so a failed validation leaves the dialog open.
			// Enter, as the AcceptButton, goes through this same check.
			if (this.parameterInputControl.ValidateValues(true))
			{
				this.DialogResult = DialogResult.OK;
			}
		}

		private void InitializeComponent()
		{
			this.parameterInputControl = new ReportParameterInputControl();
			this.comboExportFormat = new ComboBox();
			this.btnOK = new Button();
			this.btnCancel = new Button();
			var bottom = new FlowLayoutPanel();
			var labelFormat = new Label();
			this.SuspendLayout();

			this.parameterInputControl.Dock = DockStyle.Fill;

			labelFormat.Text = "Export format:";
			labelFormat.AutoSize = true;
			labelFormat.Margin = new Padding(3, 8, 3, 3);
			this.comboExportFormat.DropDownStyle = ComboBoxStyle.DropDownList;
			this.comboExportFormat.Width = 180;
			this.comboExportFormat.FormattingEnabled = true;
			this.comboExportFormat.Format += (s, e) => e.Value = ReportExportFormatDialog.GetExportFormatName((ReportExportFormatType)e.ListItem);

			this.btnOK.Text = "OK";
			this.btnOK.Click += btnOK_Click;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.DialogResult = DialogResult.Cancel;
			bottom.Dock = DockStyle.Bottom;
			bottom.FlowDirection = FlowDirection.RightToLeft;
			bottom.Height = 34;
			bottom.Controls.Add(this.btnCancel);
			bottom.Controls.Add(this.btnOK);
			bottom.Controls.Add(this.comboExportFormat);
			bottom.Controls.Add(labelFormat);

			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(560, 360);
			this.Controls.Add(this.parameterInputControl);
			this.Controls.Add(bottom);
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.ResumeLayout(false);
		}
	}
}
