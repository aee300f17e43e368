/*
 * Runs reports in two ways: SQL reports are loaded from definition bytes and either shown in a
 * viewer window or rendered to a file, and Crystal reports are always rendered by the service.
 * Most entry points follow the same path: fetch report files or parameters from the service for
 * the current client type, prompt for parameter values or an export format, then run. Rendered
 * output is written under a per-client temp folder and opened with the shell. Report data is
 * requested through ReportDataSetHandler, which the loaded report calls whenever it needs a data
 * set. Two static fields remember the last viewer window's size and maximized state for the whole
 * process, so the next viewer opens where the last one closed.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TalriTia.Reports.Sql;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Security;
using Elvetix.Core;
using Elvetix.Core.Win.UI;
using Elvetix.Desktop.WebClient.Legacy.Proxies;
using Elvetix.Reports.Win.UI.SSRS;
using Microsoft.Reporting.WinForms;
using System.Configuration;
using Report = TalriTia.Reports.Sql.Report;

namespace Elvetix.Reports.Win.UI
{
    public static class ReportRunner
    {
        /// <summary>
        /// Shared by all viewers in the process; Rectangle.Empty means no bounds have been saved
        /// yet, so the next viewer keeps its default start position.
        /// </summary>
        private static Rectangle LAST_REPORT_VIEWER_BOUNDS = Rectangle.Empty;
        /// <summary>
        /// Set on every viewer close, including false when it was not maximized, so each new viewer
        /// copies the last one's state.
        /// </summary>
        private static bool LAST_REPORT_VIEWER_MAXIMIZED = false;

        /// <summary>
        /// Holds the read-only flag for one report run; its DataSetRequired method is assigned to
        /// the report's DataSetRequired delegate so each data request goes to the right backend.
        /// </summary>
        public class ReportDataSetHandler
        {
            public ReportDataSetHandler()
            {
                // A parameterless handler asks for non-read-only queries.
                ReadonlyQuery = false;
            }

            public ReportDataSetHandler(bool readonlyQuery)
            {
                ReadonlyQuery = readonlyQuery;
            }
            public bool ReadonlyQuery { get; set; }
            /// <summary>
            /// Chooses where to run the query by client type: the host client runs it in-process
            /// through GetData, while Desktop and Server send it to their service along with
            /// ReadonlyQuery. Any other client type leaves the switch and gets null, as does an
            /// invalid query.
            /// </summary>
            public object DataSetRequired(Report report, ReportDataSetRequiredEventArgs args)
            {
                // -- This is the delegate that is called by the ssrs report when a data set is needed

                if (!args.IsQueryValid)
                    return null;

                try
                {
                    switch (ZenneRixUiHelper.ClientType)
                    {
                        case ZenneRixClientType.BRIVOBEXHost:
                            // Runs the SQL directly through the "reader" connection string;
                            // ReadonlyQuery is not passed on this path.
                            return GetData(args.Query);

                        case ZenneRixClientType.Desktop:
                            var service = IntraDesktopServiceProxy.Instance.Service;
                            // Each query gets a fresh GUID, sent as its string form as the query
                            // id.
                            var queryId = Guid.NewGuid();

                            return service.RunReportQuery(queryId.ToString(), args.Query, ReadonlyQuery);

                        case ZenneRixClientType.Server:
                            var managementService = IntraManagementServiceProxy.Instance.Service;
                            var localQueryId = Guid.NewGuid();

                            return managementService.RunReportQuery(localQueryId.ToString(), args.Query, ReadonlyQuery);
                    }

                }
                catch (Exception ex)
                {
                    // Errors are shown to the user and swallowed, so the report receives null
                    // instead of an exception.
                    ErrorHandler.DisplayAndHandleError(ex, "An error occurred while attempting to retrieve report data.");
                }
                return null;
            }
        }

        /// <summary>
        /// Builds a viewer whose report uses reportFiles[0] as the main definition and every later
        /// file as a subreport registered under its Name. An empty array throws inside the try, so
        /// the general handler shows the error and returns null. On any failure the half-built
        /// report is disposed and null is returned, so callers must check for null.
        /// </summary>
        public static ReportViewerForm CreateReportViewerForm(ReportFile[] reportFiles, IntraStandardReportParameters standardParameters, bool readonlyQuery)
        {
            ReportViewerForm reportForm = null;
            Report ssrsReport = null;

            try
            {
                reportForm = new ReportViewerForm(standardParameters);

                // -- Report Viewer mode
                ssrsReport = Report.LoadLocalReport(reportForm.LocalReport, reportFiles[0].Data);
                // The report is attached to the form before its data delegate is set, so the
                // viewer and the handler share the same Report instance.
                reportForm.Report = ssrsReport;

                // used to specify which command text to use when the data needs to be loaded
                ReportDataSetHandler handler = new ReportDataSetHandler(readonlyQuery);
                // Subreports pull their data through the same handler, so all of them use the same
                // read-only setting.
                ssrsReport.DataSetRequired = handler.DataSetRequired;

                // subreports
                for (int i = 1; i < reportFiles.Length; i++)
                {
                    var subreport = reportFiles[i];
                    // Subreport definitions are keyed by file name, so a subreport reference in
                    // the main report must match the Name of one of the later files.
                    ssrsReport.LoadSubreportDefinition(subreport.Name, subreport.Data);
                }

            }
            catch (LocalProcessingException lpex)
            {
                if (ssrsReport != null)
                {
                    ssrsReport.Dispose();
                }
                // A local processing error is shown and no form is returned, since its Report is
                // already disposed.
                ErrorHandler.DisplayAndHandleError(lpex, "Local Processing Error");
                return null;
            }
            catch (Exception ex)
            {
                if (ssrsReport != null)
                {
                    ssrsReport.Dispose();
                }
                ErrorHandler.DisplayAndHandleError(ex, "An error occurred while running the report.");
                return null;
            }

            // The window title is set only on success, and it is the main report file's name.
            reportForm.Text = reportFiles[0].Name;
            return reportForm;
        }

        /// <summary>
        /// Only ProfileID is always set; Username is filled in only when a current principal exists
        /// and is otherwise left as the default.
        /// </summary>
        public static IntraStandardReportParameters CreateStandardParameters(int profileId)
        {
            var returnValue = new IntraStandardReportParameters();
            returnValue.ProfileID = profileId;

            if (ZenneRixUserPrincipal.Current != null)
            {
                returnValue.Username = ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.Name;
            }

            return returnValue;
        }
        public static string SaveReportToTemp(ReportFile reportFile)
        {   
            // Forwards the file's own name, bytes and format, so the extension comes from the
            // format the file was rendered in.
            return SaveReportToTemp(reportFile.Name, reportFile.Data, reportFile.Format);
        }
        /// <summary>
        /// Builds the target path as the reps temp folder, then the sanitized report name, an
        /// underscore, a timestamp, and the extension for the export format. For example,
        /// "Sales/Q1" with a PDF-type format becomes "Sales-Q1_&lt;timestamp&gt;" plus that
        /// extension. An existing file with the same path is overwritten.
        /// </summary>
        public static string SaveReportToTemp(string reportName, byte[] reportData, ReportExportFormatType exportFormat)
        {
            var reportTempPath = GetReportTempPath();
            string validFileName = ReplaceInvalidFilenameChars(reportName, "-");
            var ext = ReportHelper.GetReportFileExtension(exportFormat);
            var filenameWithTimestamp = validFileName + "_" + DateTime.Now.ToString("yyyy-dd-MMTHH-mm-ss") + ext;

            var reportPath = Path.Combine(reportTempPath, filenameWithTimestamp);

            // A path ending in ".exe" is not written; null is returned, and ExecuteReport then
            // shows its file-not-found message for that null.
            if (reportPath.EndsWith(".exe", StringComparison.OrdinalIgnoreCase))
            {
                return null;
            }

            File.WriteAllBytes(reportPath, reportData);

            return reportPath;
        }

        /// <summary>
        /// Opens the file with the shell, so the program registered for its extension handles it.
        /// Disposing the Process object only releases the handle; the started program keeps
        /// running. Null, empty or missing paths show an error box and return false.
        /// </summary>
        public static bool ExecuteReport(string reportFilepath)
        {
            if (!string.IsNullOrEmpty(reportFilepath) && File.Exists(reportFilepath))
            {
                using (var process = new Process())
                {
                    process.StartInfo = new ProcessStartInfo(reportFilepath);
                    process.StartInfo.UseShellExecute = true;
                    process.Start();
                    return true;
                }
            }

            MessageBox.Show("Could not open the report because the file does not exist.", "Report Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            return false;
        }

        /// <summary>
        /// Reading this property creates the folder if needed. Only Desktop and Server clients have
        /// a folder (temp path, then "GarteTec", then a per-client subfolder); any other client
        /// type throws NotSupportedException, so saving to temp fails for those clients.
        /// </summary>
        public static string TempPath
        {
            get
            {
                string rootPath = Path.GetTempPath();

                rootPath = Path.Combine(rootPath, "GarteTec");
         
                switch (ZenneRixUiHelper.ClientType)
                {
                    case ZenneRixClientType.Desktop:
                        rootPath = Path.Combine(rootPath, "Desktop Client");
                        break;

                    case ZenneRixClientType.Server:
                        rootPath = Path.Combine(rootPath, "Management Console");
                        break;

                    default:
                        throw new NotSupportedException(ZenneRixUiHelper.ClientType.ToString());
                }

                if (!Directory.Exists(rootPath))
                {
                    Directory.CreateDirectory(rootPath);
                }

                return rootPath;
            }
        }

        /// <summary>
        /// Adds "reps" and an optional subdir under TempPath and creates the folder if needed, so
        /// callers can write to the returned path straight away.
        /// </summary>
        public static string GetReportTempPath(string subdir = null)
        {
            var reportPath = Path.Combine(TempPath, "reps");

            if (!string.IsNullOrEmpty(subdir))
            {
                reportPath = Path.Combine(reportPath, subdir);
            }

            if (!Directory.Exists(reportPath))
            {
                Directory.CreateDirectory(reportPath);
            }

            return reportPath;
        }

        /// <summary>
        /// Splits on every character the platform forbids in file names and joins the pieces with
        /// the replacement. For example, "a:b" becomes "a-b" with "-", and "a::b" becomes "a--b"
        /// because each forbidden character leaves its own gap. Null or empty input is returned
        /// unchanged.
        /// </summary>
        public static string ReplaceInvalidFilenameChars(string filename, string replacement)
        {
            if (string.IsNullOrEmpty(filename)) return filename;

            return string.Join(replacement, filename.Split(Path.GetInvalidFileNameChars()));
        }

        /// <summary>
        /// With exportFormat None the report is shown in a viewer. Otherwise it is rendered, either
        /// locally when preferRunLocally is set or on the server when reportId has a value, and
        /// then saved to temp and opened. If there are no files, reportId must have a value for the
        /// viewer path, because reportId.Value is read to fetch them.
        /// </summary>
        public static bool RunSsrsReport(ReportFile[] reportFiles, int? reportId, ReportParameterFieldDefinition[] parameterDefinitions, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] inputValues, ReportExportFormatType exportFormat, bool readonlyQuery, bool preferRunLocally = false)
        {
            if (exportFormat == ReportExportFormatType.None)
            {
                if (reportFiles == null || reportFiles.Length == 0)
                {
                    // The service may replace standardParameters through the ref argument, and the
                    // viewer is then built with the returned object.
                    reportFiles = GetReportFilesSsrs(reportId.Value, ref standardParameters);
                }
                // Show the report in a viewer window.
                var reportForm = CreateReportViewerForm(reportFiles, standardParameters, readonlyQuery);

                if (reportForm != null)
                {
                    // The parameter definitions and values gathered earlier are passed in as they
                    // are, and the form is told to render right away rather than reload
                    // definitions.
                    reportForm.RefreshParameterDefinitionsOnLoad = false;
                    reportForm.ReportParameterDefinitions = parameterDefinitions;
                    reportForm.ReportParameterInputValues = inputValues;

                    // This handler saves the window placement and disposes the report when the
                    // viewer closes.
                    reportForm.FormClosed += reportViewer_FormClosed;

                    reportForm.RefreshReportOnLoad = true;

                    if (LAST_REPORT_VIEWER_BOUNDS != Rectangle.Empty)
                    {
                        // Manual start position is required, or Windows would ignore the assigned
                        // Bounds and place the form itself.
                        reportForm.StartPosition = FormStartPosition.Manual;
                        reportForm.Bounds = LAST_REPORT_VIEWER_BOUNDS;
                    }

                    if (LAST_REPORT_VIEWER_MAXIMIZED)
                    {
                        reportForm.WindowState = FormWindowState.Maximized;
                    }

                    // With no message loop running yet, Application.Run blocks until the viewer
                    // closes and then falls through to return false; inside a running loop the
                    // form is shown modelessly and true is returned at once.
                    // Mono's MessageLoop reads false once any modal dialog has closed: an open form means a loop too.
                    if (!Application.MessageLoop && Application.OpenForms.Count == 0)
                    {
                        Application.Run(reportForm);
                    }
                    else
                    {
                        reportForm.Show();
                        return true;
                    }
                }
            }
            else if(preferRunLocally)
            {
                // The local path reads reportFiles[0] directly, so callers taking it must pass at
                // least one file.
                var renderedReportFile = RenderSsrsReportLocally(reportFiles, standardParameters, inputValues, exportFormat, readonlyQuery);

                if (renderedReportFile != null)
                {
                    var reportFilePath = SaveReportToTemp(renderedReportFile.Name, renderedReportFile.Data, exportFormat);
                    ExecuteReport(reportFilePath);
                }
            }
            else if (reportId.HasValue)
            {
                // The server renders from the report id alone; the local report files are not
                // sent.
                var renderedReportFile = GenerateReportOnServer(reportId.Value, standardParameters, inputValues, exportFormat, readonlyQuery);

                if (renderedReportFile != null)
                {
                    var reportFilePath = SaveReportToTemp(renderedReportFile.Name, renderedReportFile.Data, exportFormat);
                    ExecuteReport(reportFilePath);

                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Convenience overload for callers with no saved input values; values the user enters in
        /// the dialog are not passed back to the caller.
        /// </summary>
        public static bool PromptAndRunSsrsReport(ReportFile[] reportFiles, IntraStandardReportParameters standardParameters, ref ReportExportFormatType exportFormat, bool readonlyQuery, bool preferRunLocally = false, bool promptForExportTypeIfNoParameters = true)
        {
            ReportParameterInputValue[] inputValues = null;
            return PromptAndRunSsrsReport(reportFiles, standardParameters, ref inputValues, ref exportFormat, readonlyQuery, preferRunLocally, promptForExportTypeIfNoParameters);
        }

        /// <summary>
        /// Loads the report only to find its parameters and prompt for them, then hands off to
        /// RunSsrsReport, which loads the files again to run. inputValues and exportFormat are
        /// passed by ref, so the caller gets the user's choices back and can reuse them on the next
        /// run.
        /// </summary>
        public static bool PromptAndRunSsrsReport(ReportFile[] reportFiles, IntraStandardReportParameters standardParameters, ref ReportParameterInputValue[] inputValues, ref ReportExportFormatType exportFormat, bool readonlyQuery, bool preferRunLocally = false, bool promptForExportTypeIfNoParameters = true)
        {
            if (reportFiles == null || reportFiles.Length == 0)
            {
                return false;
            }

            // ProfileID is required because it is passed to the parameter dialog.
            if (!standardParameters.ProfileID.HasValue)
            {
                throw new ArgumentException("You must specify the profile id.");
            }

            var reportFile = reportFiles[0];
            string reportName = reportFiles[0].Name;

            Report ssrsReport = null;
            try
            {
                // LoadReport, not LoadLocalReport, is used here because no viewer exists yet at
                // the prompt stage.
                ssrsReport = Report.LoadReport(reportFile.Data);

                for (int i = 1; i < reportFiles.Length; i++)
                {
                    var subReportFile = reportFiles[i];
                    ssrsReport.LoadSubreportDefinition(subReportFile.Name, subReportFile.Data);
                }

                // used to specify which command text to use when the data needs to be loaded
                var handler = new ReportDataSetHandler(readonlyQuery);
                // The handler is set before the parameter steps below, in case filling parameter
                // lists needs data sets.
                ssrsReport.DataSetRequired = handler.DataSetRequired;

                ReportParameterFieldDefinition[] reportParameters = null;
                // Earlier input values are applied first, and the standard parameters after them,
                // so standard values take precedence on a name clash.
                if (inputValues != null)
                {
                    // Save the previously entered input values to the report parameters.
                    ssrsReport.SetReportParameters(inputValues);
                }
                // -- Set the standard parameter values
                ssrsReport.SetParametersFromStandard(standardParameters);

                // -- Store the report parameters
                reportParameters = ssrsReport.CreateReportParameterDefinitions();

                // The parameter dialog is shown only when some parameter is visible; otherwise the
                // definitions are still passed on to RunSsrsReport.
                if (ssrsReport.HasVisibleParameters)
                {
                    #region  Show parameter input dialog
                    var reportParameterInput = new ReportParameterInputDialog(standardParameters.ProfileID.Value, ReportType.SQL, reportName);
                    reportParameterInput.ReportExportFormatType = exportFormat;
                    reportParameterInput.ReportParameterDefinitions = reportParameters;
                    // The dialog gets the live report, presumably to refresh dependent parameters
                    // as the user edits.
                    reportParameterInput.SsrsReport = ssrsReport;

                    if (reportParameterInput.ShowDialog() == DialogResult.OK)
                    {
                        inputValues = reportParameterInput.ReportParameterInputValues;

                        // During the controlling the page logic this can get changed.
                        exportFormat = reportParameterInput.ReportExportFormatType;

                        reportParameters = reportParameterInput.ReportParameterDefinitions;
                    }
                    else
                    {
                        // Cancelling disposes the loaded report and returns false without running
                        // anything.
                        ssrsReport.Dispose();
                        return false;
                    }
                    #endregion
                }
                else if (promptForExportTypeIfNoParameters)
                {
                    // No report params and no export selected prompt for export format.
                    using (var selectExportFormatDialog = new ReportExportFormatDialog(ReportType.SQL))
                    {
                        // Cancelling the format dialog returns false before anything runs.
                        selectExportFormatDialog.ExportFormat = exportFormat;
                        if (selectExportFormatDialog.ShowDialog() == DialogResult.OK)
                        {
                            exportFormat = selectExportFormatDialog.ExportFormat;
                        }
                        else
                            return false;
                    }
                }

                // The main file's Id is passed as reportId so the server path and file lookup in
                // RunSsrsReport can use it.
                return RunSsrsReport(reportFiles, reportFile.Id, reportParameters, standardParameters, inputValues, exportFormat, readonlyQuery, preferRunLocally);
            }
            catch (Exception ex)
            {
                if (ssrsReport != null)
                {
                    ssrsReport.Dispose();
                }
                // The caught exception is shown to the user, and the method then returns false.
                HandleReportError(ex);
            }

            return false;
        }

        public static bool PrintReportSilently(string printerName, int copies, int reportId, IntraStandardReportParameters standardParameters, ref ReportParameterInputValue[] inputValues, bool readonlyQuery)
        {
            // The service may replace standardParameters through ref, and the printing overload
            // receives that updated object.
            var reportFiles = GetReportFilesSsrs(reportId, ref standardParameters);

            return PrintReportSilently(printerName, copies, reportFiles, standardParameters, ref inputValues, readonlyQuery);
        }

        /// <summary>
        /// Prints with no dialogs, using the same load and parameter order as the prompting path:
        /// subreports, data handler, saved input values, then standard values. Returns true once
        /// Print is called; failures are shown through HandleReportError and return false.
        /// </summary>
        public static bool PrintReportSilently(string printerName, int copies, ReportFile[] reportFiles, IntraStandardReportParameters standardParameters, ref ReportParameterInputValue[] inputValues, bool readonlyQuery)
        {
            if (reportFiles == null || reportFiles.Length == 0)
            {
                return false;
            }

            if (!standardParameters.ProfileID.HasValue)
            {
                throw new ArgumentException("You must specify the profile id.");
            }

            var reportFile = reportFiles[0];

            Report ssrsReport = null;
            try
            {
                ssrsReport = Report.LoadReport(reportFile.Data);

                // subreports
                for (int i = 1; i < reportFiles.Length; i++)
                {
                    var subReportFile = reportFiles[i];
                    ssrsReport.LoadSubreportDefinition(subReportFile.Name, subReportFile.Data);
                }

                // used to specify which command text to use when the data needs to be loaded
                var handler = new ReportDataSetHandler(readonlyQuery);
                ssrsReport.DataSetRequired = handler.DataSetRequired;

                if (inputValues != null)
                {
                    // Save the previously entered input values to the report parameters.
                    ssrsReport.SetReportParameters(inputValues);
                }

                // -- Set the standard parameter values
                ssrsReport.SetParametersFromStandard(standardParameters);

                // -- Store the report parameters
                ssrsReport.CreateReportParameterDefinitions();

                var reportPrinter = new ReportPrinter(ssrsReport);

                // The printer and copy count are set only when a printer name is given; otherwise
                // the printer's default settings are used.
                if (!string.IsNullOrEmpty(printerName))
                {
                    var originalPrinterName = reportPrinter.PrinterSettings.PrinterName;

                    reportPrinter.PrinterSettings.PrinterName = printerName;
                    // The copy count is cast to short without a range check, so values beyond the
                    // short range wrap around.
                    reportPrinter.PrinterSettings.Copies = (short)copies;

                    // If the named printer is not valid, only the printer name is restored; the
                    // copy count set above stays in place.
                    if (!reportPrinter.PrinterSettings.IsValid)
                    {
                        reportPrinter.PrinterSettings.PrinterName = originalPrinterName;
                    }
                }

                reportPrinter.Print();
                return true;
            }
            catch (Exception ex)
            {
                if (ssrsReport != null)
                {
                    ssrsReport.Dispose();
                }
                HandleReportError(ex);
            }

            return false;
        }

        /// <summary>
        /// A LocalProcessingException with two levels of inner exceptions shows the inner and
        /// innermost messages on separate lines. Any other exception, or one with a shorter chain,
        /// shows the generic message.
        /// </summary>
        public static void HandleReportError(Exception ex)
        {
            string message = "An error occurred while running the report.";
            if (ex is LocalProcessingException && ex.InnerException != null && ex.InnerException.InnerException != null)
            {
                message = ex.InnerException.Message + Environment.NewLine + ex.InnerException.InnerException.Message;
            }

            ErrorHandler.DisplayAndHandleError(ex, message, "Reporting Error");
        }

        /// <summary>
        /// Returns true as soon as any definition is not Hidden; null or all-hidden arrays return
        /// false.
        /// </summary>
        private static bool HasEditableParameters(ReportParameterFieldDefinition[] reportParameters)
        {
            if (reportParameters == null)
                return false;

            foreach (ReportParameterFieldDefinition rp in reportParameters)
            {
                if (!rp.Hidden)
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Crystal reports are always rendered by the service and then opened from temp. The result
        /// is whether the shell launch happened, and it is false when the service returns nothing.
        /// </summary>
        public static bool RunCrystalReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] inputValues, ReportExportFormatType exportFormat, bool readonlyQuery)
        {
            var renderedReportFile = GenerateReportOnServer(reportId, standardParameters, inputValues, exportFormat, readonlyQuery);
            if (renderedReportFile != null)
            {
                var reportFilePath = SaveReportToTemp(renderedReportFile.Name, renderedReportFile.Data, exportFormat);
                return ExecuteReport(reportFilePath);
            }

            return false;
        }

        /// <summary>
        /// Parameter definitions come from the service instead of a loaded report. When editable
        /// parameters exist, the user is asked for values, and standardParameters.ProfileID must
        /// then have a value. Otherwise the user is asked only for an export format, if
        /// promptForExportTypeIfNoParameters is set.
        /// </summary>
        public static bool PromptAndRunCrystalReport(int reportId, string reportName, IntraStandardReportParameters standardParameters, ref ReportExportFormatType exportFormat, bool readonlyQuery, bool promptForExportTypeIfNoParameters = true)
        {
            ReportParameterFieldDefinition[] reportParameters = GetReportParametersFromServer(reportId, standardParameters);

            ReportParameterInputValue[] inputValues = null;
            if (HasEditableParameters(reportParameters))
            {
                using (var reportParameterInput = new ReportParameterInputDialog(standardParameters.ProfileID.Value, ReportType.Crystal, reportName))
                {
                    reportParameterInput.ReportExportFormatType = exportFormat;
                    reportParameterInput.ReportParameterDefinitions = reportParameters;
                    // The chosen export format is not read back from this dialog, so exportFormat
                    // keeps its value from before the dialog.
                    if (reportParameterInput.ShowDialog() == DialogResult.OK)
                        inputValues = reportParameterInput.ReportParameterInputValues;
                    else
                        return false;
                }
            }
            else
            {
                if (promptForExportTypeIfNoParameters)
                {
                    using (var selectExportFormatDialog = new ReportExportFormatDialog(ReportType.Crystal))
                    {
                        selectExportFormatDialog.ExportFormat = exportFormat;
                        if (selectExportFormatDialog.ShowDialog() == DialogResult.OK)
                        {
                            exportFormat = selectExportFormatDialog.ExportFormat;
                        }
                        else
                            return false;
                    }
                }
            }

            return RunCrystalReport(reportId, standardParameters, inputValues, exportFormat, readonlyQuery);
        }

        #region Private methods

        /// <summary>
        /// Bounds are saved only in the Normal state, so closing while maximized or minimized keeps
        /// the last restored size for the next viewer. The handler detaches itself and disposes the
        /// report, then clears form.Report so it is not used again.
        /// </summary>
        private static void reportViewer_FormClosed(object sender, FormClosedEventArgs e)
        {
            ReportViewerForm form = (ReportViewerForm)sender;
            form.FormClosed -= reportViewer_FormClosed;
            LAST_REPORT_VIEWER_MAXIMIZED = form.WindowState == FormWindowState.Maximized;
            if (form.WindowState == FormWindowState.Normal)
            {
                LAST_REPORT_VIEWER_BOUNDS = form.Bounds;
            }

            if (form.Report != null)
            {
                form.Report.Dispose();
                form.Report = null;
            }
        }

        /// <summary>
        /// Packs the run settings into one request and sends it to the service for the current
        /// client type; only Desktop and Server are supported, and any other type throws
        /// NotSupportedException.
        /// </summary>
        private static ReportFile GenerateReportOnServer(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] inputValues, ReportExportFormatType exportFormat, bool readonlyQuery)
        {
            var generateParameters = new GenerateReportParameters(reportId);
            generateParameters.StandardParameters = standardParameters;
            generateParameters.ReportParameterValues = inputValues;
            generateParameters.ExportFormatType = exportFormat;
            generateParameters.Readonly = readonlyQuery;

            switch (ZenneRixUiHelper.ClientType)
            {
                case ZenneRixClientType.Desktop:
                    return IntraDesktopServiceProxy.Instance.Service.GenerateReportV2(generateParameters);

                case ZenneRixClientType.Server:
                    return IntraManagementServiceProxy.Instance.Service.GenerateReportV2(generateParameters);

                default:
                    throw new NotSupportedException("Invalid Client Type" + ZenneRixUiHelper.ClientType.ToString());
            }
        }

        /// <summary>
        /// Unsupported client types get an empty array instead of an exception; the prompting path
        /// then returns false, and the viewer path shows an error.
        /// </summary>
        internal static ReportFile[] GetReportFilesSsrs(int reportId, ref IntraStandardReportParameters standardParameters)
        {
            switch (ZenneRixUiHelper.ClientType)
            {
                case ZenneRixClientType.Desktop:
                    return IntraDesktopServiceProxy.Instance.Service.GetReportFiles(reportId, ref standardParameters);

                case ZenneRixClientType.Server:
                    return IntraManagementServiceProxy.Instance.Service.GetReportFiles(reportId, ref standardParameters);

                default:
                    return new ReportFile[] { };
            }
        }

        private static ReportParameterFieldDefinition[] GetReportParametersFromServer(int reportId, IntraStandardReportParameters standardParameters)
        {
            switch (ZenneRixUiHelper.ClientType)
            {
                case ZenneRixClientType.Desktop:
                    return IntraDesktopServiceProxy.Instance.Service.GetReportParameters(reportId, standardParameters);

                case ZenneRixClientType.Server:
                    return IntraManagementServiceProxy.Instance.Service.GetReportParameters(reportId, standardParameters);

                default:
                    throw new NotSupportedException("Invalid Client Type" + ZenneRixUiHelper.ClientType.ToString());
            }
        }

        /// <summary>
        /// Fills a DataSet from the query and returns its first table; every query issued through
        /// here uses the "reader" connection string.
        /// </summary>
        public static DataTable GetData(string query)
        {
            var dataSet = new DataSet();

            using (SqlConnection cnn = new SqlConnection(DbConnectionString))
            {
                cnn.Open();

                using (SqlCommand command = new SqlCommand(query, cnn))
                {
                    using (SqlDataAdapter sdaAdapter = new SqlDataAdapter(command))
                    {
                        sdaAdapter.Fill(dataSet);
                        cnn.Close();
                    }
                }
            }
            return dataSet.Tables[0];
        }

        /// <summary>
        /// Read from configuration on every access, so the "reader" entry must exist in the
        /// connection strings or a NullReferenceException is thrown.
        /// </summary>
        private static string DbConnectionString { get { return ConfigurationManager.ConnectionStrings["reader"].ConnectionString; } }
        #endregion
        #region Both


        /// <summary>
        /// Picks the Crystal or SQL prompt path by report type. SQL reports fetch their files first
        /// and always run with preferRunLocally false; any other report type returns false.
        /// </summary>
        public static bool PromptAndRunReport(int reportId, string reportName, ReportType reportType, IntraStandardReportParameters standardParameters, ref ReportExportFormatType exportFormat, bool readonlyQuery, bool promptForExportTypeIfNoParameters = true)
        {
            switch (reportType)
            {
                case ReportType.Crystal:
                    return PromptAndRunCrystalReport(reportId, reportName, standardParameters, ref exportFormat, readonlyQuery, promptForExportTypeIfNoParameters);

                case ReportType.SQL:
                    var reportFiles = GetReportFilesSsrs(reportId, ref standardParameters);
                    return PromptAndRunSsrsReport(reportFiles, standardParameters, ref exportFormat, readonlyQuery, false, promptForExportTypeIfNoParameters);
            }

            return false;
        }
        /// <summary>
        /// Renders the report in this process without showing a viewer. reportFiles[0] supplies the
        /// identity of the result, and later files are subreports. There is no catch block, so load
        /// or render errors reach the caller.
        /// </summary>
        public static ReportFile RenderSsrsReportLocally(ReportFile[] reportFiles, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType, bool readonlyQuery)
        {
            var renderedReportFile = new ReportFile();

            var reportFile = reportFiles[0];

            renderedReportFile.Id = reportFile.Id;
            renderedReportFile.Name = reportFile.Name;
            renderedReportFile.ReportType = reportFile.ReportType;

            var ssrsReport = Report.LoadReport(reportFile.Data);

            // subreports
            for (int i = 1; i < reportFiles.Length; i++)
            {
                var subReportFile = reportFiles[i];
                ssrsReport.LoadSubreportDefinition(subReportFile.Name, subReportFile.Data);
            }

            // used to specify which command text to use when the data needs to be loaded
            var handler = new ReportDataSetHandler(readonlyQuery);
            ssrsReport.DataSetRequired = handler.DataSetRequired;

            // Standard values are set first, and the loop below skips any input value with a
            // standard name, so callers cannot override standard parameters this way.
            ssrsReport.SetParametersFromStandard(standardParameters);

            if (reportParameterValues != null)
            {
                // this will set any parameters passed in except for the standard ones (since they were already set)
                foreach (var val in reportParameterValues)
                {
                    if (!IntraStandardReportParameters.IsStandardParameter(val.Name))
                    {
                        ssrsReport.SetReportParameter(val);
                    }
                }
            }

            // RenderInMemory takes the format by ref and may change it, so the returned file
            // records the format actually produced rather than the one requested.
            var exportData = ssrsReport.RenderInMemory(ref exportFormatType);
            renderedReportFile.Format = exportFormatType;
            // LastModified is the render time in UTC, not the definition's time.
            renderedReportFile.LastModified = DateTime.UtcNow;
            renderedReportFile.Data = exportData;

            return renderedReportFile;
        }
        #endregion
    }

    /// <summary>
    /// Holds the arguments that PromptAndRunReport takes as separate parameters.
    /// </summary>
    public class ReportRunnerParameters
    {
        public ReportRunnerParameters()
        {
            // The export-type prompt is on by default; the full constructor calls this one, so it
            // keeps that default too.
            PromptForExportTypeIfNoParameters = true;
        }

        public ReportRunnerParameters(int reportId, string reportName, ReportType reportType, IntraStandardReportParameters standardParameters, ReportExportFormatType exportFormat)
            : this()
        {
            ReportId = reportId;
            ReportName = reportName;
            ReportType = reportType;
            StandardParameters = standardParameters;
            ExportFormat = exportFormat;
        }

        public int ReportId { get; set; }
        public string ReportName { get; set; }
        public ReportType ReportType { get; set; }
        public IntraStandardReportParameters StandardParameters { get; set; }
        public ReportExportFormatType ExportFormat { get; set; }
        public bool PromptForExportTypeIfNoParameters { get; set; }
    }
}
