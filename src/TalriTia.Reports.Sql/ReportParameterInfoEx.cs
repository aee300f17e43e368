/*
 * Adds to a report parameter the facts read from the report's XML definition. These are the
 * datasets that supply its valid and default values, whether it is hidden, and whether it is
 * internal. The constructor reads them once from Report.ReportDocument, while Parameter fetches
 * the current ReportParameterInfo from the local report on every access. The static parsers find
 * the parameter by name using XPath with the ns prefix registered by
 * Report.CreateRootNamespaceManager.
 */
using System;
using Microsoft.Reporting.WinForms;
using System.Xml;

namespace TalriTia.Reports.Sql
{
	public class ReportParameterInfoEx
	{
		public ReportParameterInfoEx(Report report, ReportParameterInfo reportParameter)
		{
			if (report == null)
				throw new ArgumentNullException("reportDocument");

			this.Report = report;

			this.Name = reportParameter.Name;
			this.ValidValuesDataSetReference = ParseValidValuesDataSetReference(this.Report.ReportDocument, this.Name);
			this.DefaultValuesDataSetReference = ParseDefaultValuesDataSetReference(this.Report.ReportDocument, this.Name);
			this.Hidden = ParseVisibilityHidden(this.Report.ReportDocument, this.Name);
			// A hidden parameter whose prompt is empty or null is internal; a hidden parameter
			// that has a prompt is not.
			this.Internal = this.Hidden && string.IsNullOrEmpty(reportParameter.Prompt);
		}

		public string Name { get; private set; }

		public ReportParameterInfo Parameter
		{
			get
			{
				return ((Microsoft.Reporting.WinForms.Report)this.Report.LocalReport).GetParameters()[this.Name];
			}
		}

		public Report Report { get; private set; }

		public bool HasValidValuesDataSetReference
		{
			get
			{
				return this.ValidValuesDataSetReference != null;
			}
		}

		public bool HasDefaultValuesDataSetReference
		{
			get
			{
				return this.DefaultValuesDataSetReference != null;
			}
		}

		public DataSetReference ValidValuesDataSetReference { get; private set; }

		public DataSetReference DefaultValuesDataSetReference { get; private set; }

		public bool Hidden { get; private set; }

		public bool Internal { get; private set; }

		public static DataSetReference ParseDefaultValuesDataSetReference(XmlDocument reportDocument, string reportParameterName)
		{
			return ParseReportParameterDataSetReference(reportDocument, "DefaultValue", reportParameterName);
		}

		public static DataSetReference ParseValidValuesDataSetReference(XmlDocument reportDocument, string reportParameterName)
		{
			return ParseReportParameterDataSetReference(reportDocument, "ValidValues", reportParameterName);
		}

		public static XmlNode GetReportParameterNode(XmlDocument reportDocument, string reportParameterName)
		{
			var nsManager = Report.CreateRootNamespaceManager(reportDocument);
			// For a parameter named Region the path is
			// //ns:ReportParameters/ns:ReportParameter[@Name='Region'].
			var xpath = string.Format(@"//ns:ReportParameters/ns:ReportParameter[@Name='{0}']", reportParameterName);
			return reportDocument.SelectSingleNode(xpath, nsManager);
		}

		/// <summary>
		/// A missing parameter node or Hidden element counts as visible. The Hidden text goes
		/// through Convert.ToBoolean, so True or false are accepted and any other text throws
		/// FormatException.
		/// </summary>
		private static bool ParseVisibilityHidden(XmlDocument reportDocument, string reportParameterName)
		{
			var nsManager = Report.CreateRootNamespaceManager(reportDocument);
			var reportParamNode = GetReportParameterNode(reportDocument, reportParameterName);
			if (reportParamNode == null)
				return false;

			var hidden = reportParamNode.SelectSingleNode("ns:Hidden", nsManager);
			if (hidden == null)
				return false;

			return Convert.ToBoolean(hidden.InnerText);
		}

		/// <summary>
		/// valueTypeName selects the element under the parameter, either DefaultValue or
		/// ValidValues, and the method returns null when that element has no DataSetReference.
		/// DataSetName and ValueField are read without null checks, so the reference must contain
		/// both, while LabelField is optional and stays null when absent.
		/// </summary>
		public static DataSetReference ParseReportParameterDataSetReference(XmlDocument reportDocument, string valueTypeName, string reportParameterName)
		{
			var nsManager = Report.CreateRootNamespaceManager(reportDocument);
			var xpath = string.Format(@"//ns:ReportParameters/ns:ReportParameter[@Name='{0}']/ns:{1}/ns:DataSetReference", reportParameterName, valueTypeName);
			var node = reportDocument.SelectSingleNode(xpath, nsManager);
			if (node != null)
			{
				DataSetReference dataSetReference = new DataSetReference();
				dataSetReference.DataSetName = node.SelectSingleNode("ns:DataSetName", nsManager).InnerText;
				dataSetReference.ValueField = node.SelectSingleNode("ns:ValueField", nsManager).InnerText;
				var labelNode = node.SelectSingleNode("ns:LabelField", nsManager);
				if (labelNode != null)
					dataSetReference.LabelField = labelNode.InnerText;
				return dataSetReference;
			}

			return null;
		}

		public override string ToString()
		{
			return this.Name;
		}

		public class DataSetReference
		{
			public string DataSetName { get; set; }

			public string ValueField { get; set; }

			public string LabelField { get; set; }
		}
	}
}
