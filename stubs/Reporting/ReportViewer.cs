// Stand-in for Microsoft.Reporting.WinForms.ReportViewer (Report Viewer WinForms control), plain:
// it shows a local report's static text, parameter values and the rows of each data source in grids.
// Double-clicking a row follows the drillthrough action of its data region (Drillthrough event);
// the context menu goes Back (Back event) and refreshes. ZoomPercent scales the text.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public delegate void ReportErrorEventHandler(object sender, ReportErrorEventArgs e);
    public delegate void DrillthroughEventHandler(object sender, DrillthroughEventArgs e);
    public delegate void BackEventHandler(object sender, BackEventArgs e);

    public sealed class ReportErrorEventArgs : EventArgs
    {
        internal ReportErrorEventArgs(Exception exception)
        {
            Exception = exception;
        }

        public Exception Exception { get; private set; }

        public bool Handled { get; set; }
    }

    public sealed class DrillthroughEventArgs : CancelEventArgs
    {
        internal DrillthroughEventArgs(string reportPath, Report report)
        {
            ReportPath = reportPath;
            Report = report;
        }

        public string ReportPath { get; private set; }

        /// <summary>The report to show; the handler loads its definition and data sources.</summary>
        public Report Report { get; private set; }
    }

    public sealed class BackEventArgs : CancelEventArgs
    {
        internal BackEventArgs(Report parentReport)
        {
            ParentReport = parentReport;
        }

        public Report ParentReport { get; private set; }
    }

    public class ReportViewer : UserControl
    {
        private readonly Stack<KeyValuePair<LocalReport, ReportContent>> parents = new Stack<KeyValuePair<LocalReport, ReportContent>>();
        private readonly float baseFontSize;
        private LocalReport current;
        private ReportContent content;
        private int zoomPercent = 100;

        public ReportViewer()
        {
            LocalReport = new LocalReport();
            current = LocalReport;
            AutoScroll = true;
            BackColor = Color.White;
            baseFontSize = Font.Size;
            var menu = new ContextMenuStrip();
            menu.Items.Add("Back", null, (sender, e) => GoBack());
            menu.Items.Add("Refresh", null, (sender, e) => RefreshReport());
            ContextMenuStrip = menu;
        }

        public LocalReport LocalReport { get; private set; }

        public int ZoomPercent
        {
            get { return zoomPercent; }
            set
            {
                zoomPercent = value;
                // The font is rescaled and the display rebuilt on every set, with no zoom mode in
                // this stub, whereas Report Viewer applies ZoomPercent only while its ZoomMode is
                // Percent.
                Font = new Font(Font.FontFamily, baseFontSize * value / 100f);
                ShowContent();
            }
        }

        public event CancelEventHandler ReportRefresh;
        public event ReportErrorEventHandler ReportError;
        public event DrillthroughEventHandler Drillthrough;
        public event BackEventHandler Back;

        /// <summary>Raises ReportRefresh and, unless cancelled, processes the current report and shows it.</summary>
        public void RefreshReport()
        {
            var refresh = new CancelEventArgs();
            if (ReportRefresh != null)
                ReportRefresh(this, refresh);
            if (refresh.Cancel)
                return;
            try
            {
                // Processing and display run synchronously on the calling thread here, unlike
                // Report Viewer, which processes the report in the background and returns from
                // RefreshReport before the report is shown.
                content = current.BuildContent(new List<Warning>());
                ShowContent();
            }
            catch (Exception ex)
            {
                var error = new ReportErrorEventArgs(ex);
                if (ReportError != null)
                    ReportError(this, error);
                if (!error.Handled)
                    ShowError(ex);
            }
        }

        /// <summary>Returns from a drillthrough report to its parent; does nothing on the top report.</summary>
        public void PerformBack()
        {
            if (parents.Count == 0)
                return;
            current.Dispose();
            KeyValuePair<LocalReport, ReportContent> parent = parents.Pop();
            current = parent.Key;
            content = parent.Value;
            ShowContent();
        }

        private void GoBack()
        {
            if (parents.Count == 0)
                return;
            var args = new BackEventArgs(parents.Peek().Key);
            if (Back != null)
                Back(this, args);
            if (!args.Cancel)
                PerformBack();
        }

        private void FollowDrillthrough(ReportSection section, object[] row)
        {
            string reportPath;
            LocalReport report = current.CreateDrillthroughReport(section, row, out reportPath);
            var args = new DrillthroughEventArgs(reportPath, report);
            if (Drillthrough != null)
                Drillthrough(this, args);
            if (args.Cancel || !report.HasDefinition)
                return;
            parents.Push(new KeyValuePair<LocalReport, ReportContent>(current, content));
            current = report;
            try
            {
                content = current.BuildContent(new List<Warning>());
                ShowContent();
            }
            catch (Exception ex)
            {
                ShowError(ex);
            }
        }

        private void ClearDisplay()
        {
            SuspendLayout();
            while (Controls.Count > 0)
                Controls[0].Dispose();
            AutoScrollPosition = Point.Empty;
        }

        private int AddLabel(string text, int top, bool bold)
        {
            var label = new Label { AutoSize = true, Text = text, Location = new Point(8, top) };
            if (bold)
                label.Font = new Font(Font, FontStyle.Bold);
            Controls.Add(label);
            return label.Bottom + 4;
        }

        private void ShowContent()
        {
            if (content == null)
                return;
            ClearDisplay();
            int top = 8;
            foreach (string heading in content.Headings)
                top = AddLabel(heading, top, true);
            foreach (string line in content.ParameterLines)
                top = AddLabel(line, top, false);
            foreach (ReportSection section in content.Sections)
            {
                top = AddLabel(section.Title, top + 8, true);
                if (section.Columns.Length == 0)
                {
                    top = AddLabel("(no data)", top, false);
                    continue;
                }
                // Each dataset section appears as a plain read-only grid in this stub, not in the
                // report's own layout as Report Viewer renders it.
                var grid = new DataGridView
                {
                    Location = new Point(8, top),
                    ReadOnly = true,
                    AllowUserToAddRows = false,
                    AllowUserToDeleteRows = false,
                    RowHeadersVisible = false,
                    ScrollBars = ScrollBars.None,
                    BackgroundColor = Color.White,
                    BorderStyle = BorderStyle.None,
                    SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                    AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                };
                foreach (string column in section.Columns)
                    grid.Columns.Add(column, column);
                foreach (object[] row in section.Rows)
                    grid.Rows.Add(Array.ConvertAll(row, ReportSection.Format));
                if (section.Drillthrough != null)
                {
                    grid.Cursor = Cursors.Hand;
                    // A drillthrough is followed by double-clicking a grid row here, unlike Report
                    // Viewer, where a single click on a drillthrough item of the rendered report
                    // follows it.
                    grid.CellDoubleClick += (sender, e) =>
                    {
                        if (e.RowIndex >= 0)
                            FollowDrillthrough(section, section.Rows[e.RowIndex]);
                    };
                }
                Controls.Add(grid);
                // The columns fit their text (measured here: Mono sizes no column before the grid is shown).
                grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
                int width = 0;
                foreach (DataGridViewColumn column in grid.Columns)
                {
                    int w = TextRenderer.MeasureText(column.HeaderText, grid.Font).Width;
                    foreach (DataGridViewRow r in grid.Rows)
                        w = Math.Max(w, TextRenderer.MeasureText(Convert.ToString(r.Cells[column.Index].Value), grid.Font).Width);
                    width += column.Width = w + 12;
                }
                grid.Width = Math.Max(100, width + 2);
                grid.Height = grid.ColumnHeadersHeight + grid.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + 2;
                top = grid.Bottom + 4;
            }
            ResumeLayout();
        }

        /// <summary>The context menu goes with the viewer (a control no parent disposes).</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
                ContextMenuStrip.Dispose();
            base.Dispose(disposing);
        }

        private void ShowError(Exception ex)
        {
            content = null;
            ClearDisplay();
            int top = 8;
            for (Exception e = ex; e != null; e = e.InnerException)
                top = AddLabel(e.Message, top, e == ex);
            ResumeLayout();
        }
    }
}
