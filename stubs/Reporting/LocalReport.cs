// Stand-in for Microsoft.Reporting.WinForms.LocalReport (Report Viewer), a plain renderer: it loads an
// RDL/RDLC definition, reports and takes its parameters, takes data sources, raises SubreportProcessing
// for each loaded subreport, and renders the rows of its data sources as a plain document
// (PDF, Excel as CSV, Word as RTF, IMAGE as PNG pages). Report items and expressions are not laid out.
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.IO;
using System.Security;
using System.Xml;

namespace Microsoft.Reporting.WinForms
{
    public sealed class LocalReport : Report, IDisposable
    {
        private ReportDefinition definition;
        private readonly Dictionary<string, ReportDefinition> subreports = new Dictionary<string, ReportDefinition>(StringComparer.OrdinalIgnoreCase);
        // Values set by SetParameters (or by a drillthrough action before the definition is loaded).
        private readonly Dictionary<string, string[]> values = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
        private bool executeInSandbox;
        private PermissionSet sandboxPermissions;

        public LocalReport()
        {
            DataSources = new ReportDataSourceCollection();
        }

        public ReportDataSourceCollection DataSources { get; private set; }

        /// <summary>
        /// Only stored here, and nothing in this stub reads it. Report Viewer renders hyperlink
        /// actions only when this is true.
        /// </summary>
        public bool EnableHyperlinks { get; set; }

        /// <summary>
        /// Only stored here, and nothing in this stub reads it. Report Viewer shows images from
        /// external URLs only when this is true.
        /// </summary>
        public bool EnableExternalImages { get; set; }

        public event SubreportProcessingEventHandler SubreportProcessing;

        internal string DisplayName { get; set; } = "Report";

        internal bool HasDefinition
        {
            get { return definition != null; }
        }

        internal ReportDefinition Definition
        {
            get
            {
                if (definition == null)
                    throw new LocalProcessingException("An error occurred during local report processing.",
                        new InvalidOperationException("The report definition for the report has not been specified."));
                return definition;
            }
        }

        public void LoadReportDefinition(Stream report)
        {
            definition = ReportDefinition.Load(report);
        }

        public void LoadReportDefinition(TextReader report)
        {
            definition = ReportDefinition.Load(report);
        }

        public void LoadSubreportDefinition(string reportName, Stream report)
        {
            subreports[reportName] = ReportDefinition.Load(report);
        }

        // Report expressions are not compiled by this stand-in, so the sandbox settings are only kept.
        public void ExecuteReportInSandboxAppDomain()
        {
            executeInSandbox = true;
        }

        public void SetBasePermissionsForSandboxAppDomain(PermissionSet permissions)
        {
            sandboxPermissions = permissions;
        }

        public void ReleaseSandboxAppDomain()
        {
            executeInSandbox = false;
        }

        public override ReportParameterInfoCollection GetParameters()
        {
            return Definition.CreateParameterInfos(values);
        }

        public void SetParameters(ReportParameter parameter)
        {
            SetParameters(new[] { parameter });
        }

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter parameter in parameters)
            {
                if (Definition.FindParameter(parameter.Name) == null)
                    throw new ArgumentException("An attempt was made to set a report parameter '" + parameter.Name + "' that is not defined in this report.");
                var copy = new string[parameter.Values.Count];
                parameter.Values.CopyTo(copy, 0);
                values[parameter.Name] = copy;
            }
        }

        public ReportPageSettings GetDefaultPageSettings()
        {
            return Definition.PageSettings;
        }

        /// <summary>
        /// Renders the report in format ("PDF", "Excel", "Word" or "IMAGE"), writing to the streams
        /// createStream hands back: one for each page for IMAGE, one for the others.
        /// </summary>
        public void Render(string format, string deviceInfo, CreateStreamCallback createStream, out Warning[] warnings)
        {
            var warningList = new List<Warning>();
            ReportContent content;
            try
            {
                content = BuildContent(warningList);
            }
            catch (LocalProcessingException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new LocalProcessingException("An error occurred during local report processing.", ex);
            }
            ReportRenderer.Render(format, deviceInfo, content, GetDefaultPageSettings(), createStream);
            warnings = warningList.ToArray();
        }

        internal static Dictionary<string, string[]> ToValues(ReportParameterInfoCollection parameters)
        {
            var result = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            foreach (ReportParameterInfo info in parameters)
            {
                var copy = new string[info.Values.Count];
                info.Values.CopyTo(copy, 0);
                result[info.Name] = copy;
            }
            return result;
        }

        /// <summary>Collects what is shown: static text, parameter values, and the rows of each data source and subreport.</summary>
        internal ReportContent BuildContent(List<Warning> warnings)
        {
            ReportParameterInfoCollection parameters = GetParameters();
            var content = new ReportContent(DisplayName);
            content.Headings.AddRange(Definition.GetStaticTexts());
            foreach (ReportParameterInfo info in parameters)
            {
                string label = string.IsNullOrEmpty(info.Prompt) ? info.Name : info.Prompt;
                content.ParameterLines.Add(label + ": " + string.Join(", ", ToValues(parameters)[info.Name]));
            }

            foreach (ReportDataSource dataSource in DataSources)
            {
                ReportSection section = ReportSection.FromData(dataSource.Name, dataSource.Value);
                section.Drillthrough = Definition.FindDrillthrough(dataSource.Name);
                content.Sections.Add(section);
            }

            Dictionary<string, string[]> current = ToValues(parameters);
            // The event is raised once for each Subreport element of the main definition, and
            // subreports nested inside loaded subreports are never visited. Report Viewer raises
            // SubreportProcessing for each instance of a subreport, such as once for each row of a
            // data region that holds it.
            foreach (XmlElement element in Definition.Document.SelectNodes("//ns:Subreport", Definition.Ns))
            {
                string reportName = Definition.GetText(element, "ReportName");
                ReportDefinition subreport;
                if (reportName == null || !subreports.TryGetValue(reportName, out subreport))
                {
                    warnings.Add(new Warning("rsErrorExecutingSubreport", "The subreport '" + reportName + "' could not be found.", element.GetAttribute("Name")));
                    continue;
                }

                var subreportValues = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
                foreach (XmlElement parameter in element.SelectNodes("ns:Parameters/ns:Parameter", Definition.Ns))
                {
                    string[] evaluated;
                    string expression = Definition.GetText(parameter, "Value") ?? "";
                    // Fields are passed as null here, so a parameter whose value is
                    // =Fields!X.Value is dropped and the subreport gets its defaults. Report
                    // Viewer evaluates such values for each subreport instance.
                    if (subreport.FindParameter(parameter.GetAttribute("Name")) != null
                        && ReportDefinition.TryEvaluate(expression, null, current, out evaluated))
                        subreportValues[parameter.GetAttribute("Name")] = evaluated;
                }

                var args = new SubreportProcessingEventArgs(reportName, subreport.CreateParameterInfos(subreportValues));
                if (SubreportProcessing != null)
                    SubreportProcessing(this, args);
                foreach (ReportDataSource dataSource in args.DataSources)
                    content.Sections.Add(ReportSection.FromData(reportName + ": " + dataSource.Name, dataSource.Value));
            }
            return content;
        }

        /// <summary>
        /// Makes the report a drillthrough action opens from a row of section: the action's
        /// parameter values are kept until the viewer's Drillthrough handler loads its definition.
        /// </summary>
        internal LocalReport CreateDrillthroughReport(ReportSection section, object[] row, out string reportPath)
        {
            reportPath = Definition.GetText(section.Drillthrough, "ReportName");
            var report = new LocalReport();
            report.IsDrillthroughReport = true;
            report.DisplayName = reportPath;
            Dictionary<string, string[]> current = ToValues(GetParameters());
            foreach (XmlElement parameter in section.Drillthrough.SelectNodes("ns:Parameters/ns:Parameter", Definition.Ns))
            {
                string[] evaluated;
                string expression = Definition.GetText(parameter, "Value") ?? "";
                if (ReportDefinition.TryEvaluate(expression, name => section.GetField(row, name), current, out evaluated))
                    report.values[parameter.GetAttribute("Name")] = evaluated;
            }
            return report;
        }

        public void Dispose()
        {
            DataSources.Clear();
            subreports.Clear();
        }
    }
}
