namespace Elvetix.Reports.Win.UI
{
	using TalriTia.Reports.Sql.Windows;
	using Elvetix.Contracts.Data.Reports;
	using System;
	using System.Diagnostics;
	using System.Diagnostics.CodeAnalysis;
	using System.Drawing.Printing;
	using System.IO;
	using System.Text.RegularExpressions;
	using System.Windows.Forms;

	public static class ReportUtils
	{
		/// <summary>
		/// Summary method just to make code checkin from the client machine.
		/// </summary>
		[SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity")]
		public static bool TestReportCode()
		{
			return true;
		}


		/// <summary>
		/// Determines if a subreport file name is correctly named for a parent report file.
		/// </summary>
		/// <param name="parentReportFileName">The parent report file location.</param>
		/// <param name="subreportFilename">The subreport filename.</param>
		/// <returns>True if the subreport filename is named as a subreport for the parent report.</returns>
		public static bool IsSubReport(
				string parentReportFileName
				, string subreportFilename)
		{
			// Regex.Escape keeps dots or brackets in the parent name literal. The pattern has no
			// anchors, so for parent "Sales.rdl" a name such as "Sales.Detail.subreport.rdl"
			// matches anywhere in the string.
			return Regex.IsMatch(
					subreportFilename
					, Regex.Escape(Path.GetFileNameWithoutExtension(parentReportFileName)) + @"\..+\.subreport\.rdl"
					, RegexOptions.IgnoreCase);
		}


		/// <summary>
		/// Determines if a report is a subreport by its name.
		/// </summary>
		/// <param name="reportFilename">The report file name.</param>
		/// <returns>True if the report file name includes the subreport extension.</returns>
		public static bool IsSubReport(
				string reportFilename)
		{
			if (string.IsNullOrEmpty(reportFilename))
			{
				return false;
			}

			// A null or empty name is never a subreport. Any other name counts only by its suffix,
			// ignoring case.
			return reportFilename.EndsWith(".subreport.rdl", StringComparison.OrdinalIgnoreCase);
		}


		/// <summary>
		/// Loads report data from the file system.
		/// </summary>
		/// <param name="parentReportPath">The parent report path.</param>
		/// <param name="includeSubreports">Should the return value include subreport definitions when they are detected.</param>
		/// <param name="getReportData">Should the full report data be loaded.</param>
		/// <returns>A ReportFile array containing the parent report and its affiliated subreports.</returns>
		public static Elvetix.Contracts.Data.Reports.ReportFile[] ReadReportFilesFromFileSystem(
				string parentReportPath
				, bool includeSubreports = true
				, bool getReportData = true)
		{
			return ReadReportFilesFromFileSystemInternal(
					parentReportPath
					, includeSubreports
					, getReportData).ToArray();
		}


		/// <summary>
		/// ReadReportFilesFromFileSystemInternal 
		/// </summary>
		/// <param name="parentReportPath">The parent report path.</param>
		/// <param name="includeSubreports">Should the return value include subreport definitions when they are detected.</param>
		/// <param name="getReportData">Should the full report data be loaded.</param>
		private static System.Collections.Generic.List<Elvetix.Contracts.Data.Reports.ReportFile> ReadReportFilesFromFileSystemInternal(
				string parentReportPath
				, bool includeSubreports = true
				, bool getReportData = true)
		{
			string path = Path.GetDirectoryName(parentReportPath);
			System.Collections.Generic.List<Elvetix.Contracts.Data.Reports.ReportFile> reportFiles = new System.Collections.Generic.List<Elvetix.Contracts.Data.Reports.ReportFile>();
			Elvetix.Contracts.Data.Reports.ReportFile report = new Elvetix.Contracts.Data.Reports.ReportFile();

			report.Name = Path.GetFileNameWithoutExtension(parentReportPath);
			if (getReportData)
			{
				// With getReportData false, Data stays unset and only name, type and timestamp are
				// filled.
				report.Data = File.ReadAllBytes(parentReportPath);
			}

			report.ReportType = Elvetix.Contracts.Data.Reports.ReportType.FileRdl;
			// The timestamp is taken in UTC so that comparisons do not depend on the local time
			// zone.
			report.LastModified = File.GetLastWriteTimeUtc(parentReportPath);
			report.Format = Elvetix.Contracts.Data.Reports.ReportExportFormatType.Pdf;

			// The parent is always added first, so index 0 of the result is the report that was
			// asked for.
			reportFiles.Add(report);

			if (includeSubreports)
			{
				// Find any subreports, recursively (ie, subreport has its own subreports...)
				string[] subreportNames = TalriTia.Reports.Sql.Report.GetSubreportNamesFromReportFile(parentReportPath);
				if (subreportNames != null)
				{
					foreach (string subreportName in subreportNames)
					{
						// Subreport names from the definition carry no extension. They are
						// resolved in the parent's directory with ".rdl" appended.
						string subreportFileName = Path.Combine(path, subreportName + ".rdl");

						if (!File.Exists(subreportFileName))
						{
							// A missing subreport fails the whole load rather than being skipped,
							// so the caller never gets a partial set.
							throw new FileNotFoundException("Could not locate the subreport: " + subreportName + ", located at " + subreportFileName);
						}

						// Check and see if we've already recorded this subreport
						if (!reportFiles.Exists(f => String.Equals(f.Name, subreportName, StringComparison.OrdinalIgnoreCase)))
						{
							// Get the list of subreports for this subreport ...
							System.Collections.Generic.List<Elvetix.Contracts.Data.Reports.ReportFile> subreports = ReadReportFilesFromFileSystemInternal(
								subreportFileName,
								includeSubreports,
								getReportData);

							// Loop subreports and add to list
							if (subreports != null && subreports.Count > 0)
							{
								foreach (var sr in subreports)
								{
									// Check and see if we've already recorded this subreport

									if (!reportFiles.Exists(r => String.Equals(r.Name, sr.Name, StringComparison.OrdinalIgnoreCase)))
									{
										reportFiles.Add(sr);
									}
								}
							}
						}
					}
				}
			}

			return reportFiles;
		}


		/// <summary>
		/// Launches the Microsoft Report Builder, and optionally opens a report passed in as the parameter.
		/// </summary>
		/// <param name="reportFile">The file location of the report to open in the designer.</param>
		/// <returns>A process object for the Report Builder application.</returns>
		public static Process LaunchReportBuilder(string reportFile = null)
		{
			if (!ReportBuilderUtils.IsInstalled)
			{
				if (MessageBox.Show(
					"You must install the Microsoft Report Builder application." + Environment.NewLine + Environment.NewLine +
					"Would you like to download it now?",
					"Report Builder",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Asterisk) == DialogResult.Yes)
				{
					ReportBuilderUtils.DownloadFromInternet();
				}

				// Null means nothing was started, whatever the user answered.
				return null;
			}

			// After a version mismatch the prompt is shown, but the method still goes on to launch
			// whatever version is installed.
			if (ReportBuilderUtils.GetVersion() != ReportBuilderUtils.VERSION_CURRENT)
			{
				if (MessageBox.Show(
					string.Format("The wrong version of the Microsoft Report Builder is installed.  Version required: {0}, version installed: {1}. {2}{3}Would you like to download it now? ",
						ReportBuilderUtils.VERSION_CURRENT.ToString(),
						ReportBuilderUtils.GetVersion(),
						Environment.NewLine,
						Environment.NewLine),
					"Report Builder",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Asterisk) == DialogResult.Yes)
				{
					ReportBuilderUtils.DownloadFromInternet();
				}
			}

			// With no file given, the designer opens empty.
			if (string.IsNullOrEmpty(reportFile))
			{
				return ReportBuilderUtils.Launch();
			}

			return ReportBuilderUtils.OpenReport(reportFile);
		}
	}
}
