/*
 * Offers export formats as large-icon list items, each tagged with its ReportExportFormatType, and
 * reports the choice through ExportFormat. The static helpers give the format list for a report
 * type, a display name and an icon; ReportParameterInputDialog reuses them for its own format box.
 * The choice lives in selectedItem, which the ItemSelectionChanged handler keeps up to date and
 * the ExportFormat setter sets directly.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Core.Win.UI;

namespace Elvetix.Reports.Win.UI
{
	/// <summary>
	/// Lets the user pick the format a report is exported to; "View Report" (None) shows it in the viewer.
	/// </summary>
	public class ReportExportFormatDialog : Form
	{
		private ListView listFormats;
		private Button btnOK;
		private Button btnCancel;
		/// <summary>
		/// Holds the last item that became selected. Clearing the selection in the list does not
		/// reset it, so ExportFormat keeps returning the earlier choice.
		/// </summary>
		private ListViewItem selectedItem;

		public ReportExportFormatDialog(ReportType reportType)
		{
			InitializeComponent();

			var images = new ImageList();
			images.ImageSize = new Size(32, 32);
			listFormats.LargeImageList = images;
			foreach (ReportExportFormatType format in GetExportFormats(reportType))
			{
				// Each image is stored under the format's enum name, the same key the item is
				// given, so every item shows the 32-pixel icon for its own format.
				images.Images.Add(format.ToString(), GetExportFormatImage(format, true));
				var item = new ListViewItem(GetExportFormatName(format), format.ToString());
				item.Tag = format;
				listFormats.Items.Add(item);
			}
			// Starts on None. When the list for this report type has no None entry, the setter
			// falls back to the first item.
			ExportFormat = ReportExportFormatType.None;
		}

		/// <summary>
		/// The chosen format; setting a format the list lacks selects the first one.
		/// </summary>
		public ReportExportFormatType ExportFormat
		{
			get
			{
				return (ReportExportFormatType)selectedItem.Tag;
			}
			set
			{
				// Needs at least one item: on an empty list, this index throws before the search
				// starts.
				selectedItem = listFormats.Items[0];
				foreach (ListViewItem item in listFormats.Items)
				{
					if ((ReportExportFormatType)item.Tag == value)
					{
						selectedItem = item;
						break;
					}
				}
				// Selecting raises ItemSelectionChanged, which writes the same item back to
				// selectedItem. With MultiSelect off, any earlier selection is cleared.
				selectedItem.Selected = true;
				selectedItem.Focused = true;
			}
		}

		/// <summary>
		/// Every format a report can be run to: shown in the viewer, then the exported files.
		/// </summary>
		public static ReportExportFormatType[] GetAllExportFormats()
		{
			return new ReportExportFormatType[]
			{
				ReportExportFormatType.None,
				ReportExportFormatType.Pdf,
				ReportExportFormatType.MsExcel,
				ReportExportFormatType.MsWord,
				ReportExportFormatType.Csv,
				ReportExportFormatType.PeopleSoft
			};
		}

		/// <summary>
		/// Crystal reports are always exported on the server, so they offer their own formats and no viewer.
		/// </summary>
		public static ReportExportFormatType[] GetExportFormats(ReportType reportType)
		{
			if (reportType == ReportType.Crystal)
				return ReportHelper.GetSupportedExportFormats(reportType);
			return GetAllExportFormats();
		}

		/// <summary>
		/// MsExcelRecord, MsExcelWorkbook and Text do not appear in GetAllExportFormats but still
		/// get names here. Any other value falls back to its enum name.
		/// </summary>
		public static string GetExportFormatName(ReportExportFormatType exportFormat)
		{
			switch (exportFormat)
			{
				case ReportExportFormatType.None:
					return "View Report";
				case ReportExportFormatType.Pdf:
					return "PDF";
				case ReportExportFormatType.MsExcel:
					return "Microsoft Excel";
				case ReportExportFormatType.MsExcelRecord:
					return "Microsoft Excel (Data Only)";
				case ReportExportFormatType.MsExcelWorkbook:
					return "Microsoft Excel Workbook";
				case ReportExportFormatType.MsWord:
					return "Microsoft Word";
				case ReportExportFormatType.Csv:
					return "CSV";
				case ReportExportFormatType.Text:
					return "Text";
				case ReportExportFormatType.PeopleSoft:
					return "PeopleSoft";
				default:
					return exportFormat.ToString();
			}
		}

		public static Image GetExportFormatImage(ReportExportFormatType exportFormat, bool large = false)
		{
			switch (exportFormat)
			{
				case ReportExportFormatType.Pdf:
					return large ? SharedResourceHelper.AdobeReader_32x32 : SharedResourceHelper.AdobeReader_16x16;
				case ReportExportFormatType.MsExcel:
				case ReportExportFormatType.MsExcelRecord:
				case ReportExportFormatType.MsExcelWorkbook:
					return large ? SharedResourceHelper.MsExcel_32x32 : SharedResourceHelper.MsExcel_16x16;
				case ReportExportFormatType.MsWord:
					return large ? SharedResourceHelper.MsWord_32x32 : SharedResourceHelper.MsWord_16x16;
				case ReportExportFormatType.Csv:
				case ReportExportFormatType.Text:
				case ReportExportFormatType.PeopleSoft:
					return large ? SharedResourceHelper.TextFile_32x32 : SharedResourceHelper.TextFile_16x16;
				default:
					// None and any value without its own case get the generic reports icon, in the
					// size chosen by large.
					return large ? SharedResourceHelper.Reports_32x32 : SharedResourceHelper.Reports_16x16;
			}
		}

		private void InitializeComponent()
		{
			this.listFormats = new ListView();
			this.btnOK = new Button();
			this.btnCancel = new Button();
			var buttons = new FlowLayoutPanel();
			this.SuspendLayout();

			this.listFormats.Dock = DockStyle.Fill;
			this.listFormats.MultiSelect = false;
			this.listFormats.HideSelection = false;
			this.listFormats.View = View.LargeIcon;
			this.listFormats.ItemSelectionChanged += (s, e) =>
			{
				if (e.IsSelected)
					this.selectedItem = e.Item;
			};
			this.listFormats.DoubleClick += (s, e) => this.btnOK.PerformClick();

			this.btnOK.Text = "OK";
			this.btnOK.DialogResult = DialogResult.OK;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.DialogResult = DialogResult.Cancel;
			buttons.Dock = DockStyle.Bottom;
			buttons.FlowDirection = FlowDirection.RightToLeft;
			buttons.Height = 34;
			buttons.Controls.Add(this.btnCancel);
			buttons.Controls.Add(this.btnOK);

			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(420, 220);
			this.Controls.Add(this.listFormats);
			this.Controls.Add(buttons);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Export Format";
			this.ResumeLayout(false);
		}
	}
}
