namespace Elvetix.Reports.Win.UI.SSRS
{
	partial class ReportViewerForm
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			try
			{
				FreeResources();
			}
			catch (System.Exception)
			{
			}

			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.layoutTop = new System.Windows.Forms.TableLayoutPanel();
			this.btnRunReport = new Infragistics.Win.Misc.UltraButton();
			this.pnlReportParameters = new System.Windows.Forms.Panel();
			this.ultraSplitter1 = new Infragistics.Win.Misc.UltraSplitter();
			this.pnlReportViewer = new System.Windows.Forms.Panel();
			this.reportParameterInputControl1 = new ReportParameterInputControl();
			this.layoutTop.SuspendLayout();
			this.pnlReportParameters.SuspendLayout();
			this.SuspendLayout();
			//
			// layoutTop
			//
			this.layoutTop.ColumnCount = 2;
			this.layoutTop.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.layoutTop.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70F));
			this.layoutTop.Controls.Add(this.btnRunReport, 1, 0);
			this.layoutTop.Controls.Add(this.pnlReportParameters, 0, 0);
			this.layoutTop.Dock = System.Windows.Forms.DockStyle.Top;
			this.layoutTop.Location = new System.Drawing.Point(0, 0);
			this.layoutTop.Name = "layoutTop";
			this.layoutTop.RowCount = 1;
			this.layoutTop.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.layoutTop.Size = new System.Drawing.Size(662, 152);
			this.layoutTop.TabIndex = 0;
			//
			// btnRunReport
			//
			this.btnRunReport.Location = new System.Drawing.Point(595, 3);
			this.btnRunReport.Name = "btnRunReport";
			this.btnRunReport.Size = new System.Drawing.Size(64, 23);
			this.btnRunReport.TabIndex = 0;
			this.btnRunReport.Text = "Run";
			this.btnRunReport.Click += new System.EventHandler(this.btnRunReport_Click);
			//
			// pnlReportParameters
			//
			this.pnlReportParameters.Controls.Add(this.reportParameterInputControl1);
			this.pnlReportParameters.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlReportParameters.Location = new System.Drawing.Point(3, 3);
			this.pnlReportParameters.Name = "pnlReportParameters";
			this.pnlReportParameters.Size = new System.Drawing.Size(586, 146);
			this.pnlReportParameters.TabIndex = 1;
			//
			// ultraSplitter1
			//
			this.ultraSplitter1.BackColor = System.Drawing.SystemColors.Control;
			this.ultraSplitter1.Dock = System.Windows.Forms.DockStyle.Top;
			this.ultraSplitter1.Location = new System.Drawing.Point(0, 152);
			this.ultraSplitter1.Name = "ultraSplitter1";
			this.ultraSplitter1.RestoreExtent = 100;
			this.ultraSplitter1.Size = new System.Drawing.Size(662, 10);
			this.ultraSplitter1.TabIndex = 1;
			//
			// pnlReportViewer
			//
			this.pnlReportViewer.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlReportViewer.Location = new System.Drawing.Point(0, 162);
			this.pnlReportViewer.Name = "pnlReportViewer";
			this.pnlReportViewer.Size = new System.Drawing.Size(662, 418);
			this.pnlReportViewer.TabIndex = 2;
			//
			// reportParameterInputControl1
			//
			this.reportParameterInputControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.reportParameterInputControl1.Location = new System.Drawing.Point(0, 0);
			this.reportParameterInputControl1.Name = "reportParameterInputControl1";
			this.reportParameterInputControl1.Size = new System.Drawing.Size(586, 146);
			this.reportParameterInputControl1.TabIndex = 0;
			//
			// ReportViewerForm
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(662, 580);
			this.Controls.Add(this.pnlReportViewer);
			this.Controls.Add(this.ultraSplitter1);
			this.Controls.Add(this.layoutTop);
			this.Name = "ReportViewerForm";
			this.Text = "Form1";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportViewerForm_FormClosing);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.ReportViewerForm_FormClosed);
			this.Load += new System.EventHandler(this.Form1_Load);
			this.layoutTop.ResumeLayout(false);
			this.pnlReportParameters.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion

		private System.Windows.Forms.TableLayoutPanel layoutTop;
		private Infragistics.Win.Misc.UltraButton btnRunReport;
		private Infragistics.Win.Misc.UltraSplitter ultraSplitter1;
		private System.Windows.Forms.Panel pnlReportParameters;
		private ReportParameterInputControl reportParameterInputControl1;
		private System.Windows.Forms.Panel pnlReportViewer;
	}
}
