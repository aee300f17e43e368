/*
 * Shows a report in a report viewer control that the constructor builds and places in the lower
 * panel, with a parameter input control above it and a splitter between the two. Setting Report
 * hands the report to the parameter control and sizes the viewer's left margin and the form width
 * from the report's default page settings, so Report must be set before the form loads. On load,
 * parameter definitions are built from the report; a report with no visible parameters hides the
 * parameter area and runs at once. RefreshReport pushes the entered values and the standard
 * parameters into the report, reloads its datasets, then refreshes the viewer. Drillthrough
 * reports are tracked on a stack and in a history list that FreeResources disposes, and splitter
 * state is kept in static fields shared by every instance of the form.
 */
using TalriTia.Windows.Forms;
using Elvetix.Contracts.Data.Reports;
using Microsoft.Reporting.WinForms;
using TalriTia.Reports.Sql;
using System;
using System.Windows;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Image = System.Drawing.Image;
using Rectangle = System.Drawing.Rectangle;
using Report = TalriTia.Reports.Sql.Report;
using Infragistics.Win;
using Elvetix.Core.Win.UI;

namespace Elvetix.Reports.Win.UI.SSRS
{
	public enum ReportInputParameterSet { None, Standard, Manifest, SearchExport, AssetDetails }

	public partial class ReportViewerForm : Form
	{
		/// <summary>
		/// Static, so one value is shared by all instances for the life of the process; it stays
		/// null until a form with a visible splitter closes, and later forms apply it on load.
		/// </summary>
		static bool? SPLITTER_COLLAPSED = null;
		static int? SPLITTER_LOCATION = null;
		private BackForwardButtonFilter backForwardButtonFilter;
		private MouseWheelFilter mouseWheelFilter;
		internal Microsoft.Reporting.WinForms.ReportViewer reportViewer1;
		private Report _report;

		public ElvetixStandardReportParameters StandardParameters { get; private set; }
		/// <summary>
		/// Holds the viewer's drillthrough reports, with the one on screen on top; when it is empty
		/// the main report is showing.
		/// </summary>
		private Stack<Microsoft.Reporting.WinForms.Report> drillthroughReportStack = new Stack<Microsoft.Reporting.WinForms.Report>();
		/// <summary>
		/// Gets one wrapper per drillthrough and never loses entries on going back; the entries are
		/// disposed only in FreeResources.
		/// </summary>
		private List<Report> lsDrillthroughReportHistory = new List<Report>();

		public ReportViewerForm(ElvetixStandardReportParameters standardParameters)
		{			
			InitializeComponent();
			this.IsReportLoaded = false;
			this.RefreshParameterDefinitionsOnLoad = true;
			this.RefreshReportOnLoad = false;
			this.StandardParameters = standardParameters;
            pnlReportViewer.BackColor = System.Drawing.Color.White;

            this.reportViewer1 = new Microsoft.Reporting.WinForms.ReportViewer();
			this.reportViewer1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			// Starting from the panel's client area and anchoring on all four sides makes the
			// viewer stretch with the panel; LeftMargin later moves its left edge.
			this.reportViewer1.Bounds = pnlReportViewer.ClientRectangle;
			this.reportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.None;			
			this.reportViewer1.ReportRefresh += new System.ComponentModel.CancelEventHandler(this.reportViewer1_ReportRefresh);
			this.reportViewer1.ReportError += new ReportErrorEventHandler(this.reportViewer1_ReportError);			
			this.reportViewer1.Drillthrough += new Microsoft.Reporting.WinForms.DrillthroughEventHandler(this.ReportViewer1_Drillthrough);			
			this.reportViewer1.Back += new Microsoft.Reporting.WinForms.BackEventHandler(this.ReportViewer1_Back);

			this.pnlReportViewer.Controls.Add(this.reportViewer1);

			// Message filters apply to the whole application, so FormClosed must remove both of
			// them.
			this.backForwardButtonFilter = new BackForwardButtonFilter(this.Handle);
			System.Windows.Forms.Application.AddMessageFilter(this.backForwardButtonFilter);
			this.backForwardButtonFilter.ButtonPressed += BackForwardButtonFilter_ButtonPressed;

			this.mouseWheelFilter = new MouseWheelFilter(this.Handle);
			System.Windows.Forms.Application.AddMessageFilter(this.mouseWheelFilter);
			this.mouseWheelFilter.MouseWheelMoved += MouseWheelFilter_MouseWheelMoved;
		}

		/// <summary>
		/// Zooms on Ctrl plus wheel in steps of 10 percent per click; for example, -2 clicks at 100
		/// percent gives 80, while at 20 percent the result 0 fails the check and the zoom stays.
		/// The event is marked handled even when the zoom does not change.
		/// </summary>
		void MouseWheelFilter_MouseWheelMoved(object sender, TalriTia.Windows.Forms.MouseWheelEventArgs e)
		{
			if (ModifierKeys == Keys.Control)
			{
				e.Handled = true;
				var delta = e.Clicks * 10;
				System.Console.WriteLine("Zoom Delta: " + delta.ToString());
				
				if (reportViewer1.ZoomPercent + delta > 0)
				{
					reportViewer1.ZoomPercent += delta;
					// Lets the viewer process the new zoom before the following lines run.
					System.Windows.Forms.Application.DoEvents();
					reportViewer1.PointToClient(e.ScreenLocation);

					var scrollx = reportViewer1.HorizontalScroll.Value;
					var scrolly = reportViewer1.VerticalScroll.Value;
				}
			}
		}

        private float DpiX
        {
            get
            {
                // Creates and disposes a Graphics object on every read.
                using (Graphics g = this.CreateGraphics())
                {
                    return g.DpiX;
                }
            }
        }

        /// <summary>
        /// Truncates toward zero; for example, 0.7 inch at 96 DPI is 67.2, which becomes 67.
        /// </summary>
        private int ConvertInchesToPixels(float inches)
        {
            return (int)(DpiX * inches);
        }

        private float _leftMargin = 0;
        private float LeftMargin
        {
            get { return _leftMargin; }
            // Shifts the viewer's left edge right by the margin in pixels, rounded up to an even
            // number, and shrinks its width by the same amount so the right edge stays at the
            // panel edge; 67 becomes 68.
            set
            {
                _leftMargin = value;
                var leftPosition = 0;
                leftPosition = ConvertInchesToPixels(_leftMargin);
                if (leftPosition % 2 == 1) leftPosition += 1;
                this.reportViewer1.Bounds = new Rectangle(leftPosition, 0, pnlReportViewer.ClientRectangle.Width - leftPosition, pnlReportViewer.ClientRectangle.Height);
            }
        }

        private void ReportViewer1_Back(object sender, Microsoft.Reporting.WinForms.BackEventArgs e)
		{
			drillthroughReportStack.Pop();
		}

		/// <summary>
		/// Handles the mouse Back button only while a drillthrough report is showing.
		/// </summary>
		void BackForwardButtonFilter_ButtonPressed(object sender, BackForwardButtonPressedEventArgs e)
		{
			if (e.Button == BackForwardButton.Back && CurrentReport != null && CurrentReport.IsDrillthroughReport)
			{
				this.reportViewer1.PerformBack();
				drillthroughReportStack.Pop();
			}
		}

		void ReportViewer1_Drillthrough(object sender, Microsoft.Reporting.WinForms.DrillthroughEventArgs e)
		{
			
			// A path with no matching drillthrough report returns before anything is pushed or
			// loaded.
			var subreport = this.Report.DrillthroughReports[e.ReportPath];

			if (subreport == null) return;

			var stream = subreport.GetReportStream();
			
			Report drillthroughReport = new Report((LocalReport)e.Report, stream);
			drillthroughReportStack.Push(e.Report);
			this.lsDrillthroughReportHistory.Add(drillthroughReport);
			// The drillthrough shares the main report's DataSetRequired handler and standard
			// parameters before its datasets are loaded.
			drillthroughReport.DataSetRequired = this.Report.DataSetRequired;
			drillthroughReport.SetParametersFromStandard(this.StandardParameters);
			drillthroughReport.RefreshDataSets();
		}

		private void reportViewer1_ReportRefresh(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Passes false because the viewer raised this event for its own refresh, so the form
			// does not refresh the viewer again.
			this.RefreshReport(false);
		}

		private Microsoft.Reporting.WinForms.Report CurrentReport
		{
			get
			{
				if (drillthroughReportStack.Count > 0)
					return drillthroughReportStack.Peek();
				else
					return this.LocalReport;
			}
		}

		public LocalReport LocalReport
		{
			get { return this.reportViewer1.LocalReport; }
		}

		public Report Report 
		{
			get { return _report; }
			// A null value still reaches the parameter control but skips sizing; the width is kept
			// when StartPosition is Manual, so a form the caller placed keeps its size.
			set
			{
				_report = value;
                reportParameterInputControl1.SsrsReport = _report;

				if (_report != null)
				{
					AutoResizeLeftMargin();
                    if (this.StartPosition != FormStartPosition.Manual)
                    {
                        AutoResizeWidth();
                    }
				}
			}
		}

		void AutoResizeAll()
		{
            AutoResizeLeftMargin();
            AutoResizeWidth();
        }

        void AutoResizeLeftMargin()
        {
            // Page settings are in hundredths of an inch, so a Left value of 100 becomes 1.0 inch.
            this.LeftMargin = _report.LocalReport.GetDefaultPageSettings().Margins.Left / 100f;
        }

        void AutoResizeWidth()
        {
            // For example, a width of 850 is 8.5 inches, which is 816 px at 96 DPI, plus a border
            // of 16 gives 832; at 144 DPI it is 1224 + 24 = 1248.
            int borderLeftAndRight = 16;
            float pageWidth = _report.LocalReport.GetDefaultPageSettings().PaperSize.Width / 100f;            
            int totalWidth = ConvertInchesToPixels(pageWidth);
            Double multiplier = DpiX / 96d;
            int extra = (int)Math.Round(multiplier * borderLeftAndRight);
            this.Width = totalWidth + extra;
        }


        public Elvetix.Contracts.Data.Reports.ReportParameterInputValue[] ReportParameterInputValues
        {
            get { return reportParameterInputControl1.ReportParameterInputValues; }
            set { reportParameterInputControl1.ReportParameterInputValues = value; }
        }

        public Elvetix.Contracts.Data.Reports.ReportParameterFieldDefinition[] ReportParameterDefinitions
        {
            get { return reportParameterInputControl1.ReportParameterDefinitions; }
            set { reportParameterInputControl1.ReportParameterDefinitions = value; }
        }

        public bool RefreshParameterDefinitionsOnLoad {get; set;}
		public bool RefreshReportOnLoad {get; set;}

        #region Load

        private void Form1_Load(object sender, EventArgs e)
		{
			// Defaults to true in the constructor; it fills the input control from the report's
			// own definitions.
			if (RefreshParameterDefinitionsOnLoad)
			{
				this.Report.SetParametersFromStandard(this.StandardParameters);
				this.reportParameterInputControl1.ReportParameterDefinitions = Report.CreateReportParameterDefinitions();
			}

            // With no visible parameters the report runs whatever RefreshReportOnLoad says, and
            // the saved splitter state is not applied.
            if (this.Report.HasVisibleParameters == false)
            {
				this.IsNoEditableParameterReport = true;
				HideInputParameters();
				this.RefreshReport();
                return;
            }

			this.IsNoEditableParameterReport = false;

			//are we setting the splitter position?
			if (SPLITTER_LOCATION.HasValue)
			{
				// Restores the height saved when an earlier form closed with its splitter
				// expanded.
				layoutTop.Height = SPLITTER_LOCATION.Value;
			}

			//have we set the splitter state?
			if (SPLITTER_COLLAPSED.HasValue)
			{
				ultraSplitter1.Collapsed = SPLITTER_COLLAPSED.Value;
			}

			if (this.RefreshReportOnLoad)
			{
				this.RefreshReport();
			}
        }

		private bool IsNoEditableParameterReport { get; set; }

		public void HideInputParameters()
		{
			ultraSplitter1.Collapsed = true;
			ultraSplitter1.Visible = false;
		}

		public bool IsReportLoaded { get; private set; }
		/// <summary>
		/// Sets IsReportLoaded before the work, so it stays true even if a step throws; the entered
		/// values are applied before the standard parameters, and errors are shown to the user
		/// instead of rethrown.
		/// </summary>
		public void RefreshReport(bool refreshReportControl = true)
        {
            try
            {
				this.IsReportLoaded = true;
				Report.SetReportParameters(this.ReportParameterInputValues);				
				this.Report.SetParametersFromStandard(this.StandardParameters);
				Report.RefreshDataSets();
				if (refreshReportControl)
				{
					this.reportViewer1.RefreshReport();
				}
            }
            catch (Exception ex)
            {
                ErrorHandler.DisplayAndHandleError(ex, "An error while trying to execute the report.", "Report Error");
            }
        }

        private void reportViewer1_ReportError(object sender, ReportErrorEventArgs e)
        {
        }

        private void btnRunReport_Click(object sender, EventArgs e)
        {
			RefreshReport();        
		}
        #endregion

        /// <summary>
        /// Called from Dispose, which catches and ignores any exception thrown here.
        /// </summary>
        private void FreeResources()
        {
            for (var i = 0; i < this.lsDrillthroughReportHistory.Count; i++)
            {
                this.lsDrillthroughReportHistory[i].Dispose();
            }
            drillthroughReportStack.Clear();
        }

		private void ReportViewerForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			
		}


		private void ReportViewerForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			// Saves state only when the splitter is visible, which excludes forms whose parameters
			// were hidden; the height is saved only while expanded, so closing collapsed keeps the
			// earlier height.
			if (this.ultraSplitter1.Visible)
			{
				SPLITTER_COLLAPSED = this.ultraSplitter1.Collapsed;
				if (!this.ultraSplitter1.Collapsed)
				{
					SPLITTER_LOCATION = this.layoutTop.Height;
				}
			}

			if (this.backForwardButtonFilter != null)
				System.Windows.Forms.Application.RemoveMessageFilter(this.backForwardButtonFilter);

			if (this.mouseWheelFilter != null)
				System.Windows.Forms.Application.RemoveMessageFilter(this.mouseWheelFilter);
		}
	}
}
