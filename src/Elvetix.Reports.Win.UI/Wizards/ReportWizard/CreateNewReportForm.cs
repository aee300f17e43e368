/*
 * Collects a file path, by typing, by the browse button or by a Save As dialog opened when the
 * form is shown, and later writes a report definition there through CreateReport. CreateReport
 * loads the blank report resource into an XmlDocument and saves the result. Before saving, it can
 * add a hidden string parameter for each marked property of IntraStandardReportParameters and the
 * report code text. Closing with OK only checks that a path was given; nothing is written until
 * CreateReport is called.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Core.Win.UI;
using Elvetix.Reports.Win.UI.SSRS;

namespace Elvetix.Reports.Win.UI.Wizards.ReportWizard
{
	/// <summary>
	/// Asks where a new report goes and writes it from the blank report, with the standard parameters
	/// and the report code library when asked for.
	/// </summary>
	public class CreateNewReportForm : Form
	{
		private TextBox textPath;
		private Button btnBrowse;
		private Button btnOK;
		private Button btnCancel;

		public CreateNewReportForm()
		{
			InitializeComponent();
		}

		public string InitialDirectory { get; set; }

		public ReportInputParameterSet InputParameterSet { get; set; }

		public bool IncludeElvetixReportFunctions { get; set; }

		public bool ShowSaveAsDialogOnShown { get; set; }

		public string ReportPath
		{
			// Trimmed, so a path of only spaces counts as empty both in CreateReport and in the OK
			// check.
			get { return this.textPath.Text.Trim(); }
			set { this.textPath.Text = value; }
		}

		/// <summary>
		/// Writes the new report to ReportPath; ProfileId, a standard parameter, defaults to profileId.
		/// </summary>
		public bool CreateReport(int profileId)
		{
			if (string.IsNullOrEmpty(this.ReportPath))
				return false;

			var doc = new XmlDocument();
			// With no resolver, loading does not fetch external resources the blank report might
			// reference.
			doc.XmlResolver = null;
			using (var stream = new MemoryStream(SharedResourceHelper.Reports.BlankReport))
			{
				doc.Load(stream);
			}
			// Every added element is created in the root's namespace, so it joins the same schema
			// as its parents.
			string ns = doc.DocumentElement.NamespaceURI;

			if (this.InputParameterSet == ReportInputParameterSet.Standard)
			{
				XmlElement parameters = GetOrAddElement(doc.DocumentElement, "ReportParameters", ns);
				// Only public properties that carry StandardReportParameterAttribute become
				// parameters. Reflection promises no property order, so the parameters follow
				// whatever order GetProperties returns.
				foreach (PropertyInfo property in typeof(IntraStandardReportParameters).GetProperties())
				{
					var attribute = (StandardReportParameterAttribute)Attribute.GetCustomAttribute(property, typeof(StandardReportParameterAttribute));
					if (attribute == null)
						continue;

					XmlElement parameter = doc.CreateElement("ReportParameter", ns);
					parameter.SetAttribute("Name", attribute.ReportParameterName);
					AddElement(parameter, "DataType", ns, "String");
					AddElement(parameter, "Nullable", ns, "true");
					if (string.Equals(attribute.ReportParameterName, "ProfileId", StringComparison.OrdinalIgnoreCase))
					{
						XmlElement values = AddElement(AddElement(parameter, "DefaultValue", ns, null), "Values", ns, null);
						// Written with the invariant culture, so the saved default does not depend
						// on the user's number format.
						AddElement(values, "Value", ns, profileId.ToString(CultureInfo.InvariantCulture));
					}
					AddElement(parameter, "AllowBlank", ns, "true");
					AddElement(parameter, "Prompt", ns, attribute.ReportParameterName);
					AddElement(parameter, "Hidden", ns, "true");
					parameters.AppendChild(parameter);
				}
			}

			if (this.IncludeElvetixReportFunctions)
			{
				// GetOrAddElement reuses an existing Code element, and InnerText replaces whatever
				// it held.
				GetOrAddElement(doc.DocumentElement, "Code", ns).InnerText = SharedResourceHelper.Reports.ReportCode;
			}

			// Overwrites any file already at the path; save errors are not caught here.
			doc.Save(this.ReportPath);
			return true;
		}

		private static XmlElement AddElement(XmlElement parent, string name, string ns, string text)
		{
			XmlElement element = parent.OwnerDocument.CreateElement(name, ns);
			// A null text leaves the element empty, which is how containers such as DefaultValue
			// and Values are made.
			if (text != null)
				element.InnerText = text;
			parent.AppendChild(element);
			return element;
		}

		private static XmlElement GetOrAddElement(XmlElement parent, string name, string ns)
		{
			foreach (XmlNode node in parent.ChildNodes)
			{
				// Looks only at direct children and returns the first match by local name and
				// namespace.
				if (node is XmlElement && node.LocalName == name && node.NamespaceURI == ns)
					return (XmlElement)node;
			}
			return AddElement(parent, name, ns, null);
		}

		private bool BrowseForReportPath()
		{
			using (var dialog = new SaveFileDialog())
			{
				dialog.Title = "New Report";
				dialog.Filter = "Report Definition (*.rdl)|*.rdl";
				dialog.DefaultExt = "rdl";
				dialog.InitialDirectory = this.InitialDirectory;
				if (dialog.ShowDialog(this) != DialogResult.OK)
					return false;
				this.ReportPath = dialog.FileName;
				return true;
			}
		}

		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			// Cancelling the Save As dialog here sets Cancel, which closes the modal form straight
			// away.
			if (this.ShowSaveAsDialogOnShown && !BrowseForReportPath())
			{
				this.DialogResult = DialogResult.Cancel;
			}
		}

		private void btnOK_Click(object sender, EventArgs e)
		{
			if (string.IsNullOrEmpty(this.ReportPath))
			{
				MessageBox.Show(this, "Please choose where to save the new report.", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return;
			}
			this.DialogResult = DialogResult.OK;
		}

		private void InitializeComponent()
		{
			this.textPath = new TextBox();
			this.btnBrowse = new Button();
			this.btnOK = new Button();
			this.btnCancel = new Button();
			var labelPath = new Label();
			this.SuspendLayout();

			labelPath.Text = "Report file:";
			labelPath.AutoSize = true;
			labelPath.Location = new Point(12, 15);
			this.textPath.Location = new Point(90, 12);
			this.textPath.Width = 300;
			this.btnBrowse.Text = "...";
			this.btnBrowse.Location = new Point(396, 10);
			this.btnBrowse.Width = 30;
			this.btnBrowse.Click += (s, e) => BrowseForReportPath();
			this.btnOK.Text = "OK";
			this.btnOK.Location = new Point(270, 48);
			this.btnOK.Click += btnOK_Click;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Location = new Point(351, 48);
			this.btnCancel.DialogResult = DialogResult.Cancel;

			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(440, 84);
			this.Controls.Add(labelPath);
			this.Controls.Add(this.textPath);
			this.Controls.Add(this.btnBrowse);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.btnCancel);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "New Report";
			this.ResumeLayout(false);
		}
	}
}
