/*
 * Builds minimal report definitions as XML strings and loads them through Report. Each data set
 * request is answered by a callback that records the query text. The first test covers parameter
 * and data set discovery, valid values taken from a data set, literal substitution of parameter
 * values, and CSV output. The second covers a multi-value integer list and two parameter names
 * where one is a prefix of the other. The third writes a main report, a subreport and a
 * drillthrough target into one folder, then checks that they are found and queried with the main
 * report's parameter.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using Elvetix.Contracts.Data.Reports;
using TalriTia.Reports.Sql;
using Xunit;

namespace Elvetix.Tests.Reports
{
    public class ReportTests
    {
        /// <summary>
        /// The Report element declares this namespace, so every element built by the helpers below
        /// falls inside it.
        /// </summary>
        private const string Ns = "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition";

        /// <summary>
        /// Wraps the parameters, data sets and body items in one report section with a fixed body
        /// height and page size. Each test varies only these three parts.
        /// </summary>
        private static string Rdl(string parameters, string dataSets, string body)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><Report xmlns=\"" + Ns + "\">" +
                "<DataSets>" + dataSets + "</DataSets>" +
                "<ReportSections><ReportSection><Body><ReportItems>" + body + "</ReportItems><Height>2in</Height></Body>" +
                "<Width>6.5in</Width><Page><PageHeight>11in</PageHeight><PageWidth>8.5in</PageWidth></Page></ReportSection></ReportSections>" +
                "<ReportParameters>" + parameters + "</ReportParameters></Report>";
        }

        private static string DataSet(string name, string query, params string[] queryParameters)
        {
            // Each query parameter @p takes its value from the report parameter p. The query
            // placeholders therefore map one-to-one to report parameters of the same name.
            string qp = string.Concat(queryParameters.Select(p => "<QueryParameter Name=\"@" + p + "\"><Value>=Parameters!" + p + ".Value</Value></QueryParameter>"));
            return "<DataSet Name=\"" + name + "\"><Query><DataSourceName>db</DataSourceName><QueryParameters>" + qp + "</QueryParameters>" +
                "<CommandText>" + query + "</CommandText></Query></DataSet>";
        }

        /// <summary>
        /// Binding a tablix to a data set marks that data set as used by a table. The extra
        /// argument lets a test attach actions.
        /// </summary>
        private static string Tablix(string name, string dataSet, string extra = "")
        {
            return "<Tablix Name=\"" + name + "\"><DataSetName>" + dataSet + "</DataSetName>" + extra + "</Tablix>";
        }

        [Fact]
        public void ReadsParametersAndDataSetsAndBuildsTheQueryWithParameterValues()
        {
            string rdl = Rdl(
                "<ReportParameter Name=\"Name\"><DataType>String</DataType><Prompt>Recipient</Prompt></ReportParameter>" +
                "<ReportParameter Name=\"Id\"><DataType>Integer</DataType><Prompt>Id</Prompt></ReportParameter>" +
                "<ReportParameter Name=\"Status\"><DataType>String</DataType><Prompt>Status</Prompt>" +
                "<ValidValues><DataSetReference><DataSetName>Statuses</DataSetName><ValueField>Code</ValueField><LabelField>Label</LabelField></DataSetReference></ValidValues></ReportParameter>",
                DataSet("Items", "SELECT Id, Name FROM Items WHERE Name = @Name AND Id = @Id", "Name", "Id") +
                DataSet("Statuses", "SELECT Code, Label FROM Statuses"),
                Tablix("ItemsTable", "Items"));

            var queries = new List<string>();
            using (var report = Report.LoadReport(Encoding.UTF8.GetBytes(rdl)))
            {
                // The callback supplies rows for each data set and records the query text the
                // report built. The asserts below compare that text.
                report.DataSetRequired = (r, args) =>
                {
                    queries.Add(args.Query);
                    var table = new DataTable();
                    // Statuses feeds the Status parameter's valid values. Every other data set
                    // gets one row whose name contains a comma and double quotes, to exercise CSV
                    // quoting.
                    if (args.DataSetInfo.Name == "Statuses")
                    {
                        table.Columns.Add("Code");
                        table.Columns.Add("Label");
                        table.Rows.Add("OPEN", "Open");
                        table.Rows.Add("DONE", "Delivered");
                        return table;
                    }
                    table.Columns.Add("Id", typeof(int));
                    table.Columns.Add("Name");
                    table.Rows.Add(42, "O'Brien, \"Pat\"");
                    return table;
                };

                Assert.Equal(new[] { "Name", "Id", "Status" }, report.Parameters.Cast<ReportParameterInfoEx>().Select(p => p.Name));
                Assert.True(report.HasVisibleParameters);
                Assert.Equal(new[] { "Items", "Statuses" }, report.DataSets.Select(d => d.Name));
                // Items is bound to the tablix, while Statuses is used only by the parameter's
                // valid values, so each data set gets a different flag.
                Assert.True(report.DataSets[0].IsReferencedByTable);
                Assert.True(report.DataSets[1].IsReferencedByParameter);

                // Building this definition pulls the Statuses data set through the callback. Code
                // becomes each value and Label becomes its display text.
                ReportParameterFieldDefinition status = report.CreateReportParameterDefinition("Status");
                Assert.Equal(new[] { "OPEN", "DONE" }, status.ValidValues.Select(v => v.Value));
                Assert.Equal("Delivered", status.ValidValues[1].DisplayText);

                // Status is given no value here because the Items query only uses Name and Id.
                report.SetReportParameters(new[]
                {
                    new ReportParameterInputValue { Name = "Name", Values = { "O'Brien" } },
                    new ReportParameterInputValue { Name = "Id", Values = { "42" } },
                });

                var format = ReportExportFormatType.Csv;
                byte[] csv = report.RenderInMemory(ref format);

                // Values are written into the query as literals. The string is wrapped in single
                // quotes with its apostrophe doubled, and the integer is written bare.
                Assert.Equal("SELECT Id, Name FROM Items WHERE Name = 'O''Brien' AND Id = 42", queries.Last());
                // Every field is quoted and inner double quotes are doubled. A leading byte order
                // mark is trimmed and line endings are normalised before the comparison.
                Assert.Equal("\"Id\",\"Name\"\r\n\"42\",\"O'Brien, \"\"Pat\"\"\"\r\n", Encoding.UTF8.GetString(csv).TrimStart('\uFEFF').Replace(Environment.NewLine, "\r\n"));
            }
        }

        [Fact]
        public void BuildsTheQueryWithEveryValueOfAMultiValueIntegerAndParametersSharingAPrefix()
        {
            // Id and Id2 share a prefix, so substituting @Id must leave the start of @Id2
            // untouched.
            string rdl = Rdl(
                "<ReportParameter Name=\"Id\"><DataType>Integer</DataType><MultiValue>true</MultiValue><Prompt>Ids</Prompt></ReportParameter>" +
                "<ReportParameter Name=\"Id2\"><DataType>Integer</DataType><Prompt>Kind</Prompt></ReportParameter>",
                DataSet("Items", "SELECT Id FROM Items WHERE Id IN (@Id) AND Kind = @Id2", "Id", "Id2"),
                Tablix("ItemsTable", "Items"));

            var queries = new List<string>();
            using (var report = Report.LoadReport(Encoding.UTF8.GetBytes(rdl)))
            {
                // No rows are needed because only the query text is checked.
                report.DataSetRequired = (r, args) => { queries.Add(args.Query); return new DataTable(); };
                report.SetReportParameters(new[]
                {
                    new ReportParameterInputValue { Name = "Id", Values = { "3", "5" } },
                    new ReportParameterInputValue { Name = "Id2", Values = { "7" } },
                });

                var format = ReportExportFormatType.Pdf;
                report.RenderInMemory(ref format);

                // The multi-value integer expands inside IN (...): 3 and 5 become 3,5. @Id2 still
                // gets its own value, 7.
                Assert.Equal("SELECT Id FROM Items WHERE Id IN (3,5) AND Kind = 7", queries.Last());
            }
        }

        [Fact]
        public void LoadsSubreportsAndDrillthroughReportsNextToTheReport()
        {
            // A unique temp folder holds all three definitions, because subreports and
            // drillthrough targets are looked up by name beside the main file.
            string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "reports-" + Guid.NewGuid().ToString("N"))).FullName;
            string drillthrough = "<Action><Drillthrough><ReportName>Detail</ReportName></Drillthrough></Action>";
            File.WriteAllText(Path.Combine(dir, "Main.rdl"), Rdl(
                "<ReportParameter Name=\"Site\"><DataType>String</DataType><Prompt>Site</Prompt></ReportParameter>",
                DataSet("Orders", "SELECT * FROM Orders WHERE Site = @Site", "Site"),
                Tablix("OrdersTable", "Orders", "<ActionInfo><Actions>" + drillthrough + "</Actions></ActionInfo>") +
                "<Subreport Name=\"Lines\"><ReportName>Lines</ReportName><Parameters><Parameter Name=\"Site\"><Value>=Parameters!Site.Value</Value></Parameter></Parameters></Subreport>"));
            // The subreport is saved with an .rdlc extension, while the main report and the
            // drillthrough target use .rdl.
            File.WriteAllText(Path.Combine(dir, "Lines.rdlc"), Rdl(
                "<ReportParameter Name=\"Site\"><DataType>String</DataType><Prompt>Site</Prompt></ReportParameter>",
                DataSet("LineItems", "SELECT * FROM Lines WHERE Site = @Site", "Site"),
                Tablix("LinesTable", "LineItems")));
            File.WriteAllText(Path.Combine(dir, "Detail.rdl"), Rdl("", DataSet("Detail", "SELECT * FROM Detail"), Tablix("DetailTable", "Detail")));

            // The list gives the subreport name first and the drillthrough target name second,
            // even though the tablix with the drillthrough action comes first in the body.
            Assert.Equal(new[] { "Lines", "Detail" }, Report.GetSubreportNamesFromReportFile(Path.Combine(dir, "Main.rdl")));

            var queries = new List<string>();
            using (var report = new Report(Path.Combine(dir, "Main.rdl")))
            {
                report.DataSetRequired = (r, args) => { queries.Add(args.DataSetInfo.ReportName + ": " + args.Query); return new DataTable(); };

                Subreport lines = report.Subreports["Lines"];
                // Constructing the report from its path has already loaded the subreport
                // definition and its data sets.
                Assert.True(lines.DefinitionLoaded);
                Assert.Equal("LineItems", lines.DataSets.Single().Name);
                Assert.Equal("Detail", report.DrillthroughReports.Single().ReportName);

                report.SetReportParameters(new[] { new ReportParameterInputValue { Name = "Site", Values = { "North" } } });
                var format = ReportExportFormatType.Pdf;
                byte[] pdf = report.RenderInMemory(ref format);

                Assert.StartsWith("%PDF", Encoding.ASCII.GetString(pdf, 0, 4));
                // The main report's request carries an empty report name, so its entry starts with
                // a colon. The subreport's request names Lines and receives North through its Site
                // parameter. Detail is not queried when the main report renders.
                Assert.Equal(new[] { ": SELECT * FROM Orders WHERE Site = 'North'", "Lines: SELECT * FROM Lines WHERE Site = 'North'" }, queries);
            }
        }
    }
}
