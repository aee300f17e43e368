/*
 * Holds a subreport's definition XML and the parts parsed from it. LoadDefinition must run before
 * any member that reads ReportDocument. It loads the stream with no XML resolver, so no external
 * resources are fetched, then Init fills the datasets, nested and drillthrough reports, code and
 * code modules. Only after that is DefinitionLoaded set.
 */
using System.Text;
using Microsoft.Reporting.WinForms;
using System.Xml;
using System.IO;

namespace TalriTia.Reports.Sql
{
	public class Subreport : IReport
	{
		public Subreport()
		{
			this.Parameters = new ReportParameterInfoExCollection();
		}

		public string Name { get; set; }

		public string ReportName { get; set; }

		public bool DefinitionLoaded { get; private set; }

		public XmlDocument ReportDocument { get; private set; }

		public string Code { get; private set; }

		public string[] CodeModules { get; private set; }

		public SubreportCollection Subreports { get; private set; }

		public SubreportCollection DrillthroughReports { get; private set; }

		public ReportDataSetInfoCollection DataSets { get; private set; }

		public ReportParameterInfoExCollection Parameters { get; private set; }

		private void Init()
		{
			// The subreport itself is passed as the dataset owner, so expression parameters in its
			// queries use its own Code and CodeModules.
			this.DataSets = Report.ParseDataSets(this, this.ReportName);
			this.Subreports = Report.ParseSubreports(this.ReportDocument);
			this.DrillthroughReports = Report.ParseDrillthroughSubreports(this.ReportDocument);
			this.Code = Report.ParseCode(this.ReportDocument);
			this.CodeModules = Report.ParseCodeModules(this.ReportDocument);
		}

		public void LoadDefinition(Stream stream)
		{
			this.ReportDocument = new XmlDocument();
			this.ReportDocument.XmlResolver = null;
			this.ReportDocument.Load(stream);

			Init();

			this.DefinitionLoaded = true;
		}

		public string GetReportText()
		{
			using (var sw = new StringWriter())
			{
				using (var xw = new XmlTextWriter(sw))
				{
					this.ReportDocument.WriteTo(xw);
					xw.Flush();
					return sw.GetStringBuilder().ToString();
				}
			}
		}

		/// <summary>
		/// Returns a new UTF-8 stream positioned at its start and owned by the caller; the writer
		/// is not disposed, because disposing it would close the stream.
		/// </summary>
		public Stream GetReportStream()
		{
			var memStream = new MemoryStream();
			var xw = new System.Xml.XmlTextWriter(memStream, Encoding.UTF8);

			this.ReportDocument.WriteTo(xw);
			xw.Flush();

			memStream.Position = 0;
			return memStream;
		}
	}
}
