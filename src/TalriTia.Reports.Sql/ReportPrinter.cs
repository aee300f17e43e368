/*
 * Prints a report without a viewer by rendering its LocalReport to EMF page images and drawing
 * them through a PrintDocument. During rendering, CreateStream hands the renderer one MemoryStream
 * per page and collects it in _pages. The PrintPage handler then draws one stored page per call
 * and advances _currentPage. _pages exists only during a Print call, and its finally block
 * disposes and clears the streams.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Text;
using Microsoft.Reporting.WinForms;

namespace TalriTia.Reports.Sql
{
	/// <summary>
	/// Prints a report without a viewer: the report is rendered page by page as images and the
	/// pages are sent to the printer named in PrinterSettings.
	/// </summary>
	public class ReportPrinter
	{
		private readonly Report _report;
		private List<Stream> _pages;
		private int _currentPage;

		public ReportPrinter(Report report)
		{
			_report = report;
			PrinterSettings = new PrinterSettings();
		}

		public PrinterSettings PrinterSettings { get; private set; }

		public void Print()
		{
			ReportPageSettings pageSettings = _report.LocalReport.GetDefaultPageSettings();
			// Page sizes and margins are in hundredths of an inch, so dividing by 100.0 gives
			// inches; for example, a PaperSize width of 850 becomes 8.5in. InvariantCulture keeps
			// the decimal separator a dot in the XML.
			string deviceInfo = string.Format(CultureInfo.InvariantCulture,
				"<DeviceInfo><OutputFormat>EMF</OutputFormat><PageWidth>{0}in</PageWidth><PageHeight>{1}in</PageHeight>" +
				"<MarginTop>{2}in</MarginTop><MarginLeft>{3}in</MarginLeft><MarginRight>{4}in</MarginRight><MarginBottom>{5}in</MarginBottom></DeviceInfo>",
				pageSettings.PaperSize.Width / 100.0, pageSettings.PaperSize.Height / 100.0,
				pageSettings.Margins.Top / 100.0, pageSettings.Margins.Left / 100.0,
				pageSettings.Margins.Right / 100.0, pageSettings.Margins.Bottom / 100.0);

			_pages = new List<Stream>();
			try
			{
				Warning[] warnings;
				// RenderImage calls CreateStream for each page, so afterwards _pages holds one
				// stream per page; a report that renders no page prints nothing.
				_report.RenderImage(deviceInfo, CreateStream, out warnings);
				if (_pages.Count == 0)
					return;

				using (var document = new PrintDocument())
				{
					document.PrinterSettings = PrinterSettings;
					document.DefaultPageSettings.PaperSize = pageSettings.PaperSize;
					document.DefaultPageSettings.Margins = pageSettings.Margins;
					document.PrintPage += Document_PrintPage;
					// Reset before printing so that the first PrintPage call draws the first page.
					_currentPage = 0;
					document.Print();
				}
			}
			finally
			{
				foreach (Stream page in _pages)
					page.Dispose();
				_pages = null;
			}
		}

		private Stream CreateStream(string name, string extension, Encoding encoding, string mimeType, bool willSeek)
		{
			var stream = new MemoryStream();
			_pages.Add(stream);
			return stream;
		}

		private void Document_PrintPage(object sender, PrintPageEventArgs e)
		{
			Stream page = _pages[_currentPage];
			// The renderer leaves each stream at its end, so the position is rewound before the
			// image is read.
			page.Position = 0;
			using (Image image = Image.FromStream(page))
			{
				// The page image covers the whole sheet, margins included.
				Rectangle bounds = e.PageBounds;
				// The graphics origin is at the corner of the printable area, so subtracting the
				// hard margins shifts the image back to the corner of the sheet.
				e.Graphics.DrawImage(image, bounds.Left - (int)e.PageSettings.HardMarginX, bounds.Top - (int)e.PageSettings.HardMarginY, bounds.Width, bounds.Height);
			}
			_currentPage++;
			// Setting HasMorePages to false after the last stored page ends the print job.
			e.HasMorePages = _currentPage < _pages.Count;
		}
	}
}
