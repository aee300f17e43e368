// Stand-in part of Microsoft.Reporting.WinForms (Report Viewer): the plain content of a processed
// report (static text, parameter values, and a table of rows for each data source), which the plain
// renderers and the ReportViewer show.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Xml;

namespace Microsoft.Reporting.WinForms
{
    internal sealed class ReportContent
    {
        public ReportContent(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
        public List<string> Headings { get; } = new List<string>();
        public List<string> ParameterLines { get; } = new List<string>();
        public List<ReportSection> Sections { get; } = new List<ReportSection>();

        /// <summary>The content as lines of text, each table with padded columns.</summary>
        public List<string> ToLines()
        {
            var lines = new List<string>(Headings);
            if (lines.Count > 0)
                lines.Add("");
            if (ParameterLines.Count > 0)
            {
                lines.AddRange(ParameterLines);
                lines.Add("");
            }
            foreach (ReportSection section in Sections)
            {
                lines.Add(section.Title);
                if (section.Columns.Length == 0)
                {
                    lines.Add("(no data)");
                    lines.Add("");
                    continue;
                }
                var widths = new int[section.Columns.Length];
                for (int i = 0; i < widths.Length; i++)
                {
                    widths[i] = section.Columns[i].Length;
                    foreach (object[] row in section.Rows)
                        widths[i] = Math.Max(widths[i], ReportSection.Format(row[i]).Length);
                    widths[i] = Math.Min(widths[i], 40);
                }
                lines.Add(JoinPadded(section.Columns, widths));
                var rule = new string[widths.Length];
                for (int i = 0; i < widths.Length; i++)
                    rule[i] = new string('-', widths[i]);
                lines.Add(string.Join("  ", rule));
                foreach (object[] row in section.Rows)
                    lines.Add(JoinPadded(Array.ConvertAll(row, ReportSection.Format), widths));
                lines.Add("");
            }
            return lines;
        }

        private static string JoinPadded(string[] cells, int[] widths)
        {
            var padded = new string[cells.Length];
            for (int i = 0; i < cells.Length; i++)
                padded[i] = cells[i].PadRight(widths[i]);
            return string.Join("  ", padded).TrimEnd();
        }
    }

    /// <summary>The rows of one data source.</summary>
    internal sealed class ReportSection
    {
        public string Title { get; private set; }
        public string[] Columns { get; private set; }
        public List<object[]> Rows { get; } = new List<object[]>();

        /// <summary>The drillthrough action of the data region showing these rows, or null.</summary>
        public XmlElement Drillthrough { get; set; }

        public object GetField(object[] row, string name)
        {
            for (int i = 0; i < Columns.Length; i++)
            {
                if (string.Equals(Columns[i], name, StringComparison.OrdinalIgnoreCase))
                    return row[i] ?? DBNull.Value;
            }
            return null;
        }

        public static string Format(object value)
        {
            if (value == null || Convert.IsDBNull(value))
                return "";
            if (value is byte[])
                return "<" + ((byte[])value).Length + " bytes>";
            if (value is DateTime)
                return ((DateTime)value).ToString("g", CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        /// <summary>Reads a DataTable, DataView, DataSet (its first table) or an enumerable of rows or objects.</summary>
        public static ReportSection FromData(string title, object data)
        {
            // The columns and their order come from the data object itself. Report Viewer instead
            // maps the data to the Fields of the report's dataset.
            var section = new ReportSection { Title = title, Columns = new string[0] };
            if (data is DataSet)
                data = ((DataSet)data).Tables.Count > 0 ? ((DataSet)data).Tables[0] : null;
            if (data is DataTable)
                data = ((DataTable)data).DefaultView;
            if (data == null)
                return section;

            IEnumerable items = data is IEnumerable && !(data is string) ? (IEnumerable)data : new[] { data };
            PropertyDescriptorCollection properties = null;
            foreach (object item in items)
            {
                DataRow dataRow = item as DataRow;
                if (dataRow != null)
                {
                    if (section.Rows.Count == 0)
                        section.Columns = ColumnNames(dataRow.Table);
                    section.Rows.Add(dataRow.ItemArray);
                    continue;
                }
                object rowItem = item;
                if (IsScalar(rowItem))
                {
                    if (properties == null)
                        section.Columns = new[] { "Value" };
                    section.Rows.Add(new[] { rowItem });
                    continue;
                }
                if (properties == null)
                {
                    properties = TypeDescriptor.GetProperties(rowItem);
                    section.Columns = new string[properties.Count];
                    for (int i = 0; i < properties.Count; i++)
                        section.Columns[i] = properties[i].Name;
                }
                var row = new object[section.Columns.Length];
                for (int i = 0; i < row.Length; i++)
                    row[i] = properties[i].GetValue(rowItem);
                section.Rows.Add(row);
            }
            if (section.Rows.Count == 0 && data is DataView)
                section.Columns = ColumnNames(((DataView)data).Table);
            return section;
        }

        private static string[] ColumnNames(DataTable table)
        {
            var names = new string[table.Columns.Count];
            for (int i = 0; i < names.Length; i++)
                names[i] = table.Columns[i].ColumnName;
            return names;
        }

        private static bool IsScalar(object value)
        {
            return value == null || value is string || value is DateTime || value is decimal || value.GetType().IsPrimitive || Convert.IsDBNull(value);
        }
    }
}
