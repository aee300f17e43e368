/*
 * Builds a fixed 700 by 500 read-only window that shows the report code text in a monospaced box,
 * with no word wrap and both scroll bars.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Elvetix.Core.Win.UI;

namespace Elvetix.Reports.Win.UI
{
	/// <summary>
	/// Shows the report code library: the functions new reports get in their Code element.
	/// </summary>
	public class ElvetixReportCodeViewerForm : Form
	{
		private TextBox textCode;

		public ElvetixReportCodeViewerForm()
		{
			this.textCode = new TextBox();
			this.SuspendLayout();
			this.textCode.Dock = DockStyle.Fill;
			this.textCode.Multiline = true;
			this.textCode.ReadOnly = true;
			this.textCode.WordWrap = false;
			this.textCode.ScrollBars = ScrollBars.Both;
			this.textCode.Font = new Font(FontFamily.GenericMonospace, 9f);
			// The same resource text that CreateNewReportForm writes into a new report's Code
			// element.
			this.textCode.Text = SharedResourceHelper.Reports.ReportCode;
			this.ClientSize = new Size(700, 500);
			this.Controls.Add(this.textCode);
			this.Icon = null;
			this.Text = "Report Code Library";
			this.ResumeLayout(false);
		}
	}
}
