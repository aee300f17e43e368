// Stand-in for the data source, event, warning, page-settings and exception types of
// Microsoft.Reporting.WinForms (Report Viewer), and its abstract Report base.
using System;
using System.Collections.ObjectModel;
using System.Drawing.Printing;
using System.IO;
using System.Text;

namespace Microsoft.Reporting.WinForms
{
    /// <summary>Base of LocalReport: what a viewer asks of any report.</summary>
    public abstract class Report
    {
        public abstract ReportParameterInfoCollection GetParameters();

        /// <summary>True for a report opened from a drillthrough action of another report.</summary>
        public bool IsDrillthroughReport { get; internal set; }
    }

    /// <summary>The data of one dataset of a report: a DataTable, DataView, DataSet or enumerable of objects.</summary>
    public sealed class ReportDataSource
    {
        public ReportDataSource(string name, object value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }

        public object Value { get; set; }
    }

    public sealed class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        internal ReportDataSourceCollection()
        {
        }
    }

    public delegate void SubreportProcessingEventHandler(object sender, SubreportProcessingEventArgs e);

    /// <summary>Raised for each subreport of a report being processed; the handler supplies its data sources.</summary>
    public class SubreportProcessingEventArgs : EventArgs
    {
        internal SubreportProcessingEventArgs(string reportPath, ReportParameterInfoCollection parameters)
        {
            ReportPath = reportPath;
            Parameters = parameters;
            DataSources = new ReportDataSourceCollection();
        }

        public string ReportPath { get; private set; }

        public ReportParameterInfoCollection Parameters { get; private set; }

        public ReportDataSourceCollection DataSources { get; private set; }
    }

    public delegate Stream CreateStreamCallback(string name, string extension, Encoding encoding, string mimeType, bool willSeek);

    public sealed class Warning
    {
        internal Warning(string code, string message, string objectName)
        {
            Code = code;
            Message = message;
            ObjectName = objectName;
        }

        public string Code { get; private set; }

        public string Message { get; private set; }

        public string ObjectName { get; private set; }
    }

    /// <summary>Page size and margins of a report definition, in hundredths of an inch.</summary>
    public sealed class ReportPageSettings
    {
        internal ReportPageSettings(PaperSize paperSize, Margins margins)
        {
            PaperSize = paperSize;
            Margins = margins;
        }

        public PaperSize PaperSize { get; private set; }

        public Margins Margins { get; private set; }
    }

    [Serializable]
    public class LocalProcessingException : Exception
    {
        public LocalProcessingException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
