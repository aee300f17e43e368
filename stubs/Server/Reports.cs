// Stand-in server: the report definitions (RDL) that GetReportFiles hands to the client for the
// seed's SQL reports, and the SQL that their queries send back through RunReportQuery.
using Elvetix.Contracts.Data.Reports;
using System;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace ElriNor.StandinServer
{
    public partial class StandinServer
    {
        /// <summary>
        /// The RDL of a seed report: its parameters (a parameter with ValidValuesFrom is a
        /// multi-value list read from that table), one data set running the report's Query with
        /// each parameter, and a table of that data set.
        /// </summary>
        static ReportFile ReportDefinitionFile(SeedReport report)
        {
            XNamespace ns = "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition";
            Func<string, string, XElement> dataSet = (name, query) => new XElement(ns + "DataSet", new XAttribute("Name", name),
                new XElement(ns + "Query", new XElement(ns + "DataSourceName", "ElriNor"),
                    new XElement(ns + "QueryParameters", report.Parameters.Where(p => query.Contains("@" + p.Name)).Select(p =>
                        new XElement(ns + "QueryParameter", new XAttribute("Name", "@" + p.Name), new XElement(ns + "Value", "=Parameters!" + p.Name + ".Value")))),
                    new XElement(ns + "CommandText", query)));
            var rdl = new XDocument(new XElement(ns + "Report",
                new XElement(ns + "DataSets", dataSet(report.ReportName, report.Query),
                    report.Parameters.Where(p => p.ValidValuesFrom != null).Select(p => dataSet(p.ValidValuesFrom, "SELECT StatusName FROM " + p.ValidValuesFrom))),
                new XElement(ns + "ReportSections", new XElement(ns + "ReportSection",
                    new XElement(ns + "Body", new XElement(ns + "ReportItems",
                        new XElement(ns + "Textbox", new XAttribute("Name", "Title"), new XElement(ns + "Value", report.ReportDescription)),
                        new XElement(ns + "Tablix", new XAttribute("Name", report.ReportName + "Table"), new XElement(ns + "DataSetName", report.ReportName))),
                        new XElement(ns + "Height", "2in")),
                    new XElement(ns + "Width", "10in"),
                    new XElement(ns + "Page", new XElement(ns + "PageHeight", "8.5in"), new XElement(ns + "PageWidth", "11in")))),
                new XElement(ns + "ReportParameters", report.Parameters.Select(p => new XElement(ns + "ReportParameter", new XAttribute("Name", p.Name),
                    new XElement(ns + "DataType", p.ValueType == ReportParameterValueType.Date || p.ValueType == ReportParameterValueType.DateTime ? "DateTime" : "String"),
                    new XElement(ns + "Prompt", p.Prompt),
                    p.ValidValuesFrom == null ? null : new XElement(ns + "MultiValue", "true"),
                    p.ValidValuesFrom == null ? null : new XElement(ns + "ValidValues", new XElement(ns + "DataSetReference",
                        new XElement(ns + "DataSetName", p.ValidValuesFrom), new XElement(ns + "ValueField", "StatusName"), new XElement(ns + "LabelField", "StatusName"))))))));
            return new ReportFile(report.ReportName, Encoding.UTF8.GetBytes(rdl.ToString())) { Id = report.ID, Description = report.ReportDescription, ReportType = ReportType.SQL };
        }

        /// <summary>
        /// The two pieces of SQL Server syntax the client's report queries carry, in the DataTable
        /// expression syntax RunReportQuery filters with: CAST('date' AS DATETIME) and
        /// DATEADD(day, n, date).
        /// </summary>
        static string SqlToFilter(string query)
        {
            const string cast = @"CAST\('([^']*)'\s+AS\s+DATETIME\)";
            query = Regex.Replace(query, @"DATEADD\(\s*day\s*,\s*(-?\d+)\s*,\s*" + cast + @"\s*\)", m =>
                "#" + DateTime.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture).AddDays(int.Parse(m.Groups[1].Value)).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) + "#", RegexOptions.IgnoreCase);
            return Regex.Replace(query, cast, m => "#" + m.Groups[1].Value + "#", RegexOptions.IgnoreCase);
        }
    }
}
