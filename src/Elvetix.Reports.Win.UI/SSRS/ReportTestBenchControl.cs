/*
 * Lists SSRS report definition (.rdl) files from a chosen folder in a two-band grid, with
 * top-level reports as parent rows and their subreports nested under them, and lets the user run,
 * edit, create and save those reports. Setting ReportsPath rebuilds the grid through
 * RefreshReports and CreateDataSource and points the file watcher at the folder, so later file
 * changes go through the same refresh. Each row's stored status comes from comparing the file's
 * modified time with the copy returned by the GetStoredReport handler, and that status sets both
 * the row icon and whether the name cell offers a save button. Running a report needs
 * StandardParameters with a ProfileID, saving goes out through the SaveReport event, and the
 * context menu tools are dispatched by one ToolClick handler that compares tool keys.
 */
using TalriTia.Core;
using TalriTia.Infragistics.Win.UltraWinGrid;
using TalriTia.Reports.Sql.Windows;
using Infragistics.Win.FormattedLinkLabel;
using TalriTia.Windows.Win32Api;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Core;
using Elvetix.Core.Win.UI;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win.UltraWinGrid;
using Elvetix.Reports.Win.UI.Wizards.ReportWizard;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using Microsoft.Reporting.WinForms;
using Infragistics.Win;
using ColumnStyle = Infragistics.Win.UltraWinGrid.ColumnStyle;
using Nullable = Infragistics.Win.UltraWinGrid.Nullable;
using LinkClickedEventArgs = Infragistics.Win.FormattedLinkLabel.LinkClickedEventArgs;

namespace Elvetix.Reports.Win.UI.SSRS {

    public partial class ReportTestBenchControl : UserControl {
        #region Constants

        /// <summary>
        /// Column key shared by both bands and used as the parent side of the data relation, so
        /// top-level report names must be unique within one folder.
        /// </summary>
        private const string COL_NAME               = "Name";

        /// <summary>
        /// Full file path of the row; hidden in the grid but used by the path lookups, running,
        /// editing and saving to identify the file.
        /// </summary>
        private const string COL_FILEPATH           = "Filepath";

        /// <summary>
        /// UTC last-modified time of the local file, stored in the row and compared with the stored
        /// copy to derive the status.
        /// </summary>
        private const string COL_LAST_MODIFIED      = "LastModified";

        /// <summary>
        /// Exists only in the Subreports table; it is the child side of the relation and holds the
        /// parent report's name.
        /// </summary>
        private const string COL_PARENT_REPORT_NAME = "ParentReportName";

        /// <summary>
        /// Holds a StoredReportStatus computed when the data set is built; InitializeRow and
        /// SaveActiveReport cast it back without a null check, which holds because every row added
        /// in CreateDataSource sets it.
        /// </summary>
        private const string COL_STORED_REPORT_STATUS = "StoredReportStatus";

        /// <summary>
        /// Key of the unbound button column added in InitializeLayout; the same text is also that
        /// column's null text and the Edit tool's caption, so changing it changes visible text.
        /// </summary>
        private const string COL_EDIT_REPORT        = "Edit";

        /// <summary>
        /// Used only as the Save tool's caption; no grid column is created with this key.
        /// </summary>
        private const string COL_SAVE_REPORT = "Save";

        #endregion // Constants

        #region Events

        /// <summary>
        /// Raised from txtReports.ValueChanged, which the ReportsPath setter triggers when it
        /// assigns a different path.
        /// </summary>
        public event EventHandler ReportsPathChanged;

        /// <summary>
        /// Raised once for each file to store; a parent-row save can raise it several times, one
        /// per changed file. With no handler attached, SaveActiveReport does nothing and returns
        /// false.
        /// </summary>
        public event EventHandler<SaveReportEventArgs> SaveReport;

        /// <summary>
        /// Called through OnGetStoredReport for every report and subreport on every refresh, so a
        /// slow handler slows each refresh. A null result, or no handler at all, makes the report
        /// read as NotStored.
        /// </summary>
        public event Func<string, ReportFile> GetStoredReport;

        #endregion // Events

        #region Fields

        /// <summary>
        /// Context menu for grid 
        /// </summary>
        private PopupMenuTool _contextMenu;


        /// <summary>
        /// Last parameter values entered for each report file path, kept for the life of the
        /// control so the next run of the same file starts from them. Keys use the default
        /// case-sensitive comparer.
        /// </summary>
        private Dictionary<string, ReportParameterInputValue[]> _hshReportParameterHistory = new Dictionary<string, ReportParameterInputValue[]>();

        /// <summary>
        /// Report Builder processes started by EditReport, keyed by file path without regard to
        /// case, so differently cased paths to one file share an entry. An entry is disposed and
        /// removed only when a later EditReport call finds its process has exited.
        /// </summary>
        private Dictionary<string, Process> _hshEditProcesses = new Dictionary<string, Process>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// The tool fields below stay null until their property is first read; the property then
        /// creates the tool with a GUID key and registers it with ultraToolbarsManager1.
        /// </summary>
        private ButtonTool _showInExplorerTool;

        private ButtonTool _editTool;

        private ButtonTool _saveTool;

        private ButtonTool _runTool;
        private ButtonTool _newTool;
        private ButtonTool _refreshTool;
        private ButtonTool _viewReportCodeTool;
        /// <summary>
        /// Single code viewer window; ToolClick reuses it until it has been closed and disposed.
        /// </summary>
        private ElvetixReportCodeViewerForm frmReportCodeViewer;

        /// <summary>
        /// Non-null only while the code library needs an update; while it exists, layoutMain
        /// carries an extra row style for it.
        /// </summary>
        private UltraFormattedLinkLabel linkLibraryUpdate;

        #endregion // Fields

        #region Construction/Destruction

        #region ReportTestBenchControl

        /// <summary>
        /// InitializeComponent must run first so the grid and toolbar manager exist.
        /// ShowStoredReportStatus and AllowSave are set before SetupContextMenu because that method
        /// reads AllowSave once to decide whether to add the Save tool; changing AllowSave later
        /// affects the row save buttons, which InitializeRow reads on each row, but not the menu.
        /// </summary>
        public ReportTestBenchControl() {
            InitializeComponent();

            // Starts empty, so running or creating a report fails until the host assigns
            // parameters with a ProfileID.
            StandardParameters = null;
            ZenneRixUiHelper.SetupGridSharedDisplayLayout(gridReports);
            this.ShowStoredReportStatus = (ZenneRixUiHelper.ClientType == ZenneRixClientType.ElvetixSystem);
            this.AllowSave = (ZenneRixUiHelper.ClientType == ZenneRixClientType.ElvetixSystem);
            gridReports.DisplayLayout.CaptionAppearance.Image = SharedResourceHelper.Flask_16x16;
            SetupContextMenu();

            // A failure while checking the library is swallowed, which leaves the update link
            // hidden instead of failing construction.
            try {
                CheckReportBuilderCodeLibraryState();
            } catch (Exception) { }

            this.btnRun.Appearance.Image = SharedResourceHelper.Run_Green_16x16;
            this.btnNew.Appearance.Image = SharedResourceHelper.Add_Small;
        }

        #endregion // ReportTestBenchControl
        #endregion // Construction/Destruction

        #region Properties

        #region ShowStoredReportStatus

        /// <summary>
        /// The DefaultValue only affects designer serialization; the constructor overwrites this
        /// from the client type.
        /// </summary>
        [DefaultValue(false)]
        public bool ShowStoredReportStatus {
            get;
            set;
        }

        #endregion // ShowStoredReportStatus

        #region AllowSave

        [DefaultValue(false)]
        public bool AllowSave {
            get;
            set;
        }

        #endregion // AllowSave

        #region ReportsPath

        /// <summary>
        /// Backed by the text box's Text rather than a field, so the displayed path and the
        /// property are always the same value.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string ReportsPath {
            get {
                return txtReports.Text;
            }
            set {
                // Relative paths are made absolute so that the watcher path and the file paths
                // stored in rows, which Directory.GetFiles builds from this directory, compare
                // equal in FindRowByPath. An invalid path makes GetFullPath throw before anything
                // is changed.
                if (!String.IsNullOrEmpty(value)) {
                    value = Path.GetFullPath(value);
                }
                txtReports.Text = value;
                // The refresh reads ReportsPath back from the text box, so the text must be
                // assigned first.
                RefreshReports();

                // Setting a FileSystemWatcher's Path to a directory that does not exist throws, so
                // only existing directories are handed to it.
                if (value != null && Directory.Exists(value)) {
                    fileSystemWatcher1.Path = value;
                } else {
                    fileSystemWatcher1.Path = null;
                }
            }
        }

        #endregion // ReportsPath

        #region StandardParameters

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ElvetixStandardReportParameters StandardParameters { get; set; }

        /// <summary>
        /// Precondition for RunReport: a missing StandardParameters object or a missing ProfileID
        /// throws ArgumentNullException before any report file is read.
        /// </summary>
        private void AssertStandardParametersExist() {
            if (StandardParameters == null) {
                throw new ArgumentNullException("You must specify the StandardParameters");
            }
            if (!StandardParameters.ProfileID.HasValue) {
                throw new ArgumentNullException("You must specify a ProfileId as part of the Standard Parameters.");
            }
        }
        #endregion // StandardParameters

        #region ActiveReportName

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string ActiveReportName {
            // Returns null when there is no active row or the active row is not a data row.
            get {
                UltraGridRow row = ActiveReportRow;
                if (row == null) return null;
                return Convert.ToString(row.Cells[COL_NAME].Value);
            }
            set {
                // A null or empty name clears both selection and activation.
                if (String.IsNullOrEmpty(value)) {
                    gridReports.Selected.Rows.Clear();
                    gridReports.Selected.Cells.Clear();
                    gridReports.ActiveRow = null;
                    gridReports.ActiveCell = null;
                } else {
                    // A name with no row is ignored and the current selection stays. The lookup
                    // ignores case and also searches subreport rows, returning the first match
                    // with parents checked before their children.
                    UltraGridRow row = FindRowByName(value);
                    if (row != null) {
                        gridReports.Selected.Rows.Clear();
                        gridReports.Selected.Rows.Add(row);
                        gridReports.ActiveRow = row;
                    }
                }
            }
        }

        #endregion // ActiveReportName

        #region ActiveReportRow

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        private UltraGridRow ActiveReportRow {
            // Filters out non-data rows, so callers get either null or a row that has the report
            // columns.
            get {
                UltraGridRow row = gridReports.ActiveRow;
                if (row == null || !row.IsDataRow) return null;
                return row;
            }
        }

        #endregion // ActiveReportRow

        #region ActiveReportPath

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string ActiveReportPath {
            get {
                UltraGridRow row = ActiveReportRow;
                if (row == null) return null;
                return Convert.ToString(row.Cells[COL_FILEPATH].Value);
            }
            // Works like the name setter but matches by path; RefreshReports uses it to reselect
            // the row after rebinding.
            set {
                if (String.IsNullOrEmpty(value)) {
                    gridReports.Selected.Rows.Clear();
                    gridReports.Selected.Cells.Clear();
                    gridReports.ActiveRow = null;
                    gridReports.ActiveCell = null;
                } else {
                    UltraGridRow row = FindRowByPath(value);
                    if (row != null) {
                        gridReports.Selected.Rows.Clear();
                        gridReports.Selected.Rows.Add(row);
                        gridReports.ActiveRow = row;
                    }
                }
            }
        }

        #endregion // ActiveReportPath

        #endregion // Properties

        #region Methods

        #region RefreshReports

        /// <summary>
        /// The active path is captured before rebinding because assigning a new DataSource replaces
        /// every row. Example: with Sales.rdl active, a refresh rebuilds the rows and then
        /// activates the new Sales.rdl row; if that file was deleted, no row matches and nothing is
        /// reselected.
        /// </summary>
        public void RefreshReports() {
            string filepath = null;
            if (gridReports.ActiveRow != null && gridReports.ActiveRow.IsDataRow) {
                filepath = Convert.ToString(gridReports.ActiveRow.Cells[COL_FILEPATH].Value);
            }

            // Each refresh rebuilds the whole data set from disk, parsing every report and
            // querying the stored copy of each, so its cost grows with the folder size.
            gridReports.DataSource = CreateDataSource();

            if (!String.IsNullOrEmpty(filepath)) {
                this.ActiveReportPath = filepath;
            }
        }

        #endregion // RefreshReports

        #region FindRowByPath

        /// <summary>
        /// Starts from the top-level rows; subreport rows are reached through the recursion in
        /// FindRow.
        /// </summary>
        public UltraGridRow FindRowByPath(string filepath) {
            return FindRowByPath(gridReports.Rows, filepath);
        }

        /// <summary>
        /// Lets a caller restrict the search to a given rows collection and its descendants.
        /// </summary>
        public UltraGridRow FindRowByPath(RowsCollection rows, string filepath) {
            return FindRow(rows, COL_FILEPATH, filepath);
        }

        #endregion // FindRowByPath

        #region FindRowByName

        public UltraGridRow FindRowByName(string name) {
            return FindRow(gridReports.Rows, COL_NAME, name);
        }

        /// <summary>
        /// Depth-first search: each row is compared before its child bands are searched
        /// recursively, and the first match is returned. The comparison is ordinal and ignores
        /// case; Convert.ToString turns DBNull into an empty string, so an empty search value can
        /// match a row whose cell is empty.
        /// </summary>
        private UltraGridRow FindRow(RowsCollection rows, string column, string value) {
            foreach (UltraGridRow row in rows) {
                // The column key must exist in every band searched; both bands define Name and
                // Filepath.
                if (String.Equals(Convert.ToString(row.Cells[column].Value), value, StringComparison.OrdinalIgnoreCase)) {
                    return row;
                }
                if (row.ChildBands != null) {
                    foreach (UltraGridChildBand childBand in row.ChildBands) {
                        UltraGridRow foundRow = FindRow(childBand.Rows, column, value);
                        if (foundRow != null) {
                            return foundRow;
                        }
                    }
                }
            }
            return null;
        }

        #endregion // FindRowByName

        #region CreateDataSource

        /// <summary>
        /// Builds the two tables the grid binds to. The grid takes the top band key "Reports" from
        /// the table name and the child band key "Subreports" from the relation name, and
        /// InitializeLayout and IsParentReportRow depend on both keys.
        /// </summary>
        private DataSet CreateDataSource() {
            DataSet ds = new DataSet();
            DataTable parentReportTable = new DataTable();
            DataTable subReportTable = new DataTable();
            parentReportTable.TableName = "Reports";
            subReportTable.TableName = "Subreports";

            ds.Tables.Add(parentReportTable);
            ds.Tables.Add(subReportTable);

            parentReportTable.Columns.Add(COL_NAME, typeof(string));
            parentReportTable.Columns.Add(COL_FILEPATH, typeof(string));
            parentReportTable.Columns.Add(COL_LAST_MODIFIED, typeof(DateTime));
            parentReportTable.Columns.Add(COL_STORED_REPORT_STATUS, typeof(StoredReportStatus));

            subReportTable.Columns.Add(COL_NAME, typeof(string));
            subReportTable.Columns.Add(COL_FILEPATH, typeof(string));
            subReportTable.Columns.Add(COL_LAST_MODIFIED, typeof(DateTime));
            subReportTable.Columns.Add(COL_PARENT_REPORT_NAME, typeof(string));
            subReportTable.Columns.Add(COL_STORED_REPORT_STATUS, typeof(StoredReportStatus));

            // With constraints enabled, parent names must be unique and every subreport's
            // ParentReportName must name an existing parent. Each parent row is therefore added
            // before its subreports, and a duplicate parent name throws from Rows.Add, outside the
            // per-file try block.
            DataRelation dr = new DataRelation(subReportTable.TableName, parentReportTable.Columns[COL_NAME], subReportTable.Columns[COL_PARENT_REPORT_NAME], true);
            ds.Relations.Add(dr);

            // A missing or empty folder still returns both tables with their columns, so the grid
            // gets its bands and InitializeLayout finds them.
            if (!String.IsNullOrEmpty(this.ReportsPath) && Directory.Exists(this.ReportsPath)) {
                // Only the top folder is searched. A three-letter extension pattern such as *.rdl
                // also matches longer extensions like .rdlx, and ShouldIgnoreFile's EndsWith check
                // drops those.
                foreach (string filepath in Directory.GetFiles(this.ReportsPath, "*.rdl")) {
                    // Subreport files are skipped here because they are listed as children of the
                    // reports that use them.
                    if (!ReportUtils.IsSubReport(filepath) && !ShouldIgnoreFile(filepath)) {

                        ReportFile[] reportFiles = null;
                        // As used below, the result holds the parent at index 0 followed by its
                        // subreports. A file that fails to read is reported and skipped, so one
                        // bad file does not empty the list.
                        try {
                            reportFiles = ReportUtils.ReadReportFilesFromFileSystem(filepath, true, false);
                        } catch (Exception ex) {
                            ErrorHandler.HandleError(ex);
                            continue;
                        }

                        ReportFile parentReport = reportFiles[0];
                        string reportName = parentReport.Name;
                        // The UTC value is both stored in the row and compared with the stored
                        // copy.
                        DateTime lastModified = parentReport.LastModified.ToUniversalTime();

                        StoredReportStatus status = GetStoredReportStatus(reportName, lastModified);
                        parentReportTable.Rows.Add(new object[] { reportName, filepath, lastModified, status });

                        for (int i = 1; i < reportFiles.Length; i++) {
                            ReportFile subReport = reportFiles[i];

                            reportName = subReport.Name;
                            lastModified = subReport.LastModified.ToUniversalTime();
                            status = GetStoredReportStatus(reportName, lastModified);

                            // The subreport path is built from the folder and the report name
                            // rather than read from the file, so it assumes each subreport sits in
                            // the same folder under its own name. Example: subreport Header under
                            // C:\Reports gives C:\Reports\Header.rdl.
                            subReportTable.Rows.Add(
                                new object[] { reportName, Path.Combine(this.ReportsPath, subReport.Name + ".rdl"), lastModified, parentReport.Name, status }
                            );
                        }
                    }
                }
            }

            return ds;
        }
        #endregion // CreateDataSource

        #region GetStoredReportStatus

        /// <summary>
        /// Subtracts the local time from the stored time. A difference under 2 ms either way counts
        /// as Current, a negative one as Older and a positive one as Newer. Example: local
        /// 10:00:00.000 and stored 09:59:59.000 give -1000 ms, so Older; stored 10:00:00.001 gives
        /// 1 ms, so Current.
        /// </summary>
        private StoredReportStatus GetStoredReportStatus(string reportName, DateTime lastModified) {
            ReportFile storedReport = OnGetStoredReport(reportName);
            if (storedReport == null) return StoredReportStatus.NotStored;

            TimeSpan timeDiff = storedReport.LastModified - lastModified;
            double timeDiffMillis = timeDiff.TotalMilliseconds;

            if (Math.Abs(timeDiffMillis) < 2) {
                return StoredReportStatus.Current;
            } else if (timeDiffMillis < 0) {
                return StoredReportStatus.Older;
            } else {
                return StoredReportStatus.Newer;
            }
        }
        #endregion // GetStoredReportStatus

        #region ShouldIgnoreFile

        /// <summary>
        /// Returns true for null or empty paths, non-.rdl files, .subreport.rdl files and backup
        /// copies.
        /// </summary>
        private bool ShouldIgnoreFile(string filepath) {
            if (String.IsNullOrEmpty(filepath)) return true;
            if (!filepath.EndsWith(".rdl", StringComparison.OrdinalIgnoreCase)) return true;
            if (filepath.EndsWith(".subreport.rdl", StringComparison.OrdinalIgnoreCase)) return true;

            // Matches a name, then a hyphen with optional spaces around it, Backup, an optional
            // number in parentheses and .rdl. Example: "Sales - Backup.rdl" and "Sales-Backup
            // (2).rdl" are ignored, while "Sales Backup.rdl" is kept because the hyphen is
            // required.
            if (Regex.IsMatch(filepath, @".+\s*-\s*Backup\s*(\(\d+\))?\.rdl", RegexOptions.IgnoreCase)) {
                return true;
            }

            return false;
        }
        #endregion // ShouldIgnoreFile
        
        #region RunReport

        /// <summary>
        /// Looks up the values last entered for this path, reads the files, and lets ReportRunner
        /// prompt and run. The values, possibly changed through the ref argument, are remembered
        /// only when the runner returns true, so a cancelled run keeps the earlier history.
        /// </summary>
        private void RunReport(string reportFilepath) {
            AssertStandardParametersExist();

            ReportParameterInputValue[] preExistingInputParameterValues = null;
            if (_hshReportParameterHistory.ContainsKey(reportFilepath)) {
                preExistingInputParameterValues = _hshReportParameterHistory[reportFilepath];
            }

            // Reading the files on every run picks up edits saved in Report Builder without a
            // refresh. A read failure is not caught here and reaches the caller.
            ReportFile[] reportFiles = ReportUtils.ReadReportFilesFromFileSystem(reportFilepath, true, true);

            // A local copy of the reference is passed by ref, so the call cannot reassign the
            // StandardParameters property itself.
            ElvetixStandardReportParameters standardReportParams = this.StandardParameters;

            ReportRunner.GetReportFilesSsrs(-1, ref standardReportParams);

            // Excel is the starting format passed by ref; its value after the call is not used
            // here.
            ReportExportFormatType exportFormat = ReportExportFormatType.Excel;
            if (ReportRunner.PromptAndRunSsrsReport(reportFiles, standardReportParams, ref preExistingInputParameterValues, ref exportFormat, true, true, true)) {
                // The stored values are updated for a repeat run and added for a first run of this
                // path.
                if (_hshReportParameterHistory.ContainsKey(reportFilepath)) {
                    _hshReportParameterHistory[reportFilepath] = preExistingInputParameterValues;
                } else {
                    _hshReportParameterHistory.Add(reportFilepath, preExistingInputParameterValues);
                }
            }
        }

        /// <summary>
        /// Runs whichever data row is active, parent or subreport, using its Filepath; the Run
        /// button, a double-click and the Run menu tool all end up here.
        /// </summary>
        public void RunActiveReport() {
            UltraGridRow row = ActiveReportRow;
            if (row == null) return;
            RunReport(Convert.ToString(row.Cells[COL_FILEPATH].Value));
        }

        private void btnRun_Click(object sender, EventArgs e) {
            RunActiveReport();
        }

        private void gridReports_DoubleClickRow(object sender, DoubleClickRowEventArgs e) {
            RunActiveReport();
        }
        #endregion // RunReport

        #region SelectReportFolder

        private void txtReports_EditorButtonClick(object sender, Infragistics.Win.UltraWinEditors.EditorButtonEventArgs e) {
            SelectReportFolder();
        }

        /// <summary>
        /// A cancelled dialog leaves the path unchanged; choosing any folder, even the current one,
        /// goes through the setter and refreshes.
        /// </summary>
        private void SelectReportFolder() {
            string selectedPath;
            if (FolderBrowserHelper.TrySelectFolder("Select the Report Directory", this.ReportsPath, out selectedPath)) {
                this.ReportsPath = selectedPath;
            }
        }

        #endregion // SelectReportFolder

        #region fileSystemWatcher1_Changed

        /// <summary>
        /// Handles Created, Changed and Deleted, and runs on the UI thread because the watcher's
        /// SynchronizingObject is this control.
        /// </summary>
        private void fileSystemWatcher1_Changed(object sender, FileSystemEventArgs e) {
            // Ignore changes to files if it's a 0b file.
            // This is a hack because sometimes when you open a file: it gets zeroed-out, and then
            // modified with the real data.  RefreshReports is slow because it has to open the file
            // to parse the report file so we just don't want to do that until we get the modified
            // event that comes just a split second after the created event.
            if (File.Exists(e.FullPath)) {
                if (new FileInfo(e.FullPath).Length == 0) {
                    return;
                }
            }

            // Any change in the folder, including one to a subreport or an ignored file, triggers
            // a full refresh.
            RefreshReports();

            // A created or changed file becomes the active row; the setter ignores paths that have
            // no row, such as ignored files. A deleted file has no row to select.
            if (e.ChangeType != WatcherChangeTypes.Deleted) {
                this.ActiveReportPath = e.FullPath;
            }
        }

        /// <summary>
        /// A rename only refreshes; the renamed file is not made active.
        /// </summary>
        private void fileSystemWatcher1_Renamed(object sender, RenamedEventArgs e) {
            RefreshReports();
        }

        #endregion // fileSystemWatcher1_Changed

        #region InitializeGridReportsLayout

        /// <summary>
        /// Runs when the grid binds a data source. It hides headers, orders the visible columns and
        /// adds the unbound Edit button column; the Exists checks let it run again without adding a
        /// second Edit column.
        /// </summary>
        private void gridReports_InitializeLayout(object sender, InitializeLayoutEventArgs e) {
            e.Layout.Override.ColumnAutoSizeMode = ColumnAutoSizeMode.AllRowsInBand;
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText;
            e.Layout.Override.RowSelectors = DefaultableBoolean.False;
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand;
            e.Layout.RowConnectorStyle = RowConnectorStyle.None;

            UltraGridBand parentReportBand = gridReports.DisplayLayout.Bands["Reports"];
            UltraGridBand subReportBand = gridReports.DisplayLayout.Bands["Subreports"];
            parentReportBand.ColHeadersVisible = false;
            subReportBand.ColHeadersVisible = false;

            UltraGridColumn col = null;
            int i = 0;

            col = parentReportBand.Columns[COL_NAME];
            col.Hidden = false;
            col.Header.VisiblePosition = i;
            i++;

            col = parentReportBand.Columns[COL_FILEPATH];
            // Kept in the band, though hidden, because the path lookups and actions read it from
            // the cells.
            col.Hidden = true;
            col.Header.VisiblePosition = i;
            i++;

            if (!parentReportBand.Columns.Exists(COL_EDIT_REPORT)) {
                col = parentReportBand.Columns.Add(COL_EDIT_REPORT);
                col.Style = ColumnStyle.Button;
                col.CellButtonAppearance.Image = SharedResourceHelper.ReportBuilder_16x16;
                col.CellButtonAppearance.TextHAlign = HAlign.Center;
                col.NullText = COL_EDIT_REPORT;
                col.Nullable = Nullable.Null;
                col.CellAppearance.TextHAlign = HAlign.Center;
            } else {
                col = parentReportBand.Columns[COL_EDIT_REPORT];
            }
            col.Header.VisiblePosition = i;
            // Setting MinWidth and MaxWidth equal to Width keeps the column at 70 pixels while
            // ResizeAllColumns fits the others.
            col.Width = 70;
            col.MinWidth = col.Width;
            col.MaxWidth = col.Width;
            i++;

            // Visible positions restart at zero because each band orders its columns separately.
            i = 0;
            col = subReportBand.Columns[COL_NAME];
            col.Hidden = false;
            col.Header.VisiblePosition = i;
            i++;

            // In the subreport band the Edit column is added only when Report Builder is
            // installed; the parent band always gets one.
            if (ReportBuilderUtils.IsInstalled) {
                if (!subReportBand.Columns.Exists(COL_EDIT_REPORT)) {
                    col = subReportBand.Columns.Add(COL_EDIT_REPORT);
                    col.Style = ColumnStyle.Button;
                    col.CellButtonAppearance.Image = SharedResourceHelper.ReportBuilder_16x16;
                    col.CellButtonAppearance.TextHAlign = HAlign.Center;
                    col.NullText = COL_EDIT_REPORT;
                    col.Nullable = Nullable.Null;
                    col.CellAppearance.TextHAlign = HAlign.Center;
                } else {
                    col = subReportBand.Columns[COL_EDIT_REPORT];
                }
                col.Header.VisiblePosition = i;
                col.Width = 70;
                col.MinWidth = col.Width;
                col.MaxWidth = col.Width;
                i++;
            }

            // Parents are sorted ascending by name; false means not descending. Subreports keep
            // their table order, and ExpandAll(true) expands every level so they show.
            parentReportBand.SortedColumns.Clear();
            parentReportBand.SortedColumns.Add(COL_NAME, false);
            gridReports.Rows.ExpandAll(true);
        }

        /// <summary>
        /// Runs for rows of both bands; both tables carry the status column, so the cast holds for
        /// every row.
        /// </summary>
        private void gridReports_InitializeRow(object sender, InitializeRowEventArgs e) {
            StoredReportStatus status = (StoredReportStatus)e.Row.Cells[COL_STORED_REPORT_STATUS].Value;
            UltraGridCell cell = e.Row.Cells[COL_NAME];

            // A non-Current row gets a save button inside its name cell; clicking it raises
            // ClickCellButton with the Name key, which leads to SaveActiveReport.
            if (this.AllowSave) {
                if (status != StoredReportStatus.Current) {
                    cell.Style = ColumnStyle.EditButton;
                    cell.ButtonAppearance.Image = SharedResourceHelper.Save_Small;
                    cell.ButtonAppearance.ImageHAlign = HAlign.Center;
                    cell.ButtonAppearance.ImageVAlign = VAlign.Middle;
                } else {
                    cell.Style = ColumnStyle.Edit;
                }
            }

            // Icons by status: Current gets OK, Older a clock, NotStored an error and Newer a
            // warning.
            if (this.ShowStoredReportStatus) {
                switch (status) {
                    case StoredReportStatus.Current:
                        cell.Appearance.Image = SharedResourceHelper.OK_16x16;
                        break;
                    case StoredReportStatus.Older:
                        cell.Appearance.Image = SharedResourceHelper.Clock_16x16;
                        break;
                    case StoredReportStatus.NotStored:
                        cell.Appearance.Image = SharedResourceHelper.Error_16x16;
                        break;
                    case StoredReportStatus.Newer:
                        cell.Appearance.Image = SharedResourceHelper.Warning_Small;
                        break;
                }
            }
        }

        /// <summary>
        /// NotStored is the first member, so it is the enum's default value.
        /// </summary>
        private enum StoredReportStatus {
            NotStored,
            Newer,
            Older,
            Current
        }

        #endregion // InitializeGridReportsLayout

        #region txtReports_ValueChanged

        /// <summary>
        /// Forwards any text change; the new path is not validated here.
        /// </summary>
        private void txtReports_ValueChanged(object sender, EventArgs e) {
            if (this.ReportsPathChanged != null) {
                this.ReportsPathChanged(this, EventArgs.Empty);
            }
        }

        #endregion // txtReports_ValueChanged

        #region PublicMethods

        #region EditReport

        /// <summary>
        /// Reuses a live process recorded for this path by bringing its window forward; an exited
        /// process is disposed and forgotten. Otherwise it looks for an open Report Builder window
        /// by its exact title, so an instance opened elsewhere is reused, and only then launches
        /// and records a new process. Example: C:\Reports\Sales.rdl looks for the title "Sales.rdl
        /// - Microsoft SQL Server Report Builder".
        /// </summary>
        public void EditReport(string filepath) {
            Process p = null;
            string reportName = Path.GetFileNameWithoutExtension(filepath);

            if (_hshEditProcesses.ContainsKey(filepath)) {
                p = _hshEditProcesses[filepath];
            }

            if (p != null && p.HasExited) {
                p.Dispose();
                _hshEditProcesses.Remove(filepath);
                p = null;
            }

            if (p == null) {
                IntPtr existingWindowHandle = User32.FindWindow(null, reportName + ".rdl - Microsoft SQL Server Report Builder");
                if (existingWindowHandle != IntPtr.Zero) {
                    ShowWindow(existingWindowHandle);
                    return;
                }

                // If an earlier entry under this key holds a null process, the lookup above yields
                // null with the key still present, so the key is removed before Add, which throws
                // on a duplicate key.
                p = ReportUtils.LaunchReportBuilder(filepath);
                if (_hshEditProcesses.ContainsKey(filepath)) {
                    _hshEditProcesses.Remove(filepath);
                }
                _hshEditProcesses.Add(filepath, p);
            } else {
                ShowWindow(p.MainWindowHandle);
            }
        }

        /// <summary>
        /// Switches to, and if needed, restores the window
        /// </summary>
        private void ShowWindow(IntPtr hWnd) {
            // Is it minimized?
            if ((User32.GetWindowLongPtr(hWnd, User32.GetWindowLongFlags.GWL_STYLE).ToInt32() & 0x20000000) == 0x20000000) {
                User32.ShowWindow(hWnd, User32.ShowWindowFlags.SW_RESTORE);
            } else {
                // A window that is not minimized is only brought to the foreground; the minimized
                // case relies on SW_RESTORE alone.
                User32.SetForegroundWindow(hWnd);
            }
        }

        /// <summary>
        /// Edits the active row's file, whether it is a parent or a subreport row.
        /// </summary>
        private void EditActiveReport() {
            UltraGridRow activeRow = gridReports.ActiveRow;
            if (activeRow == null) {
                return;
            }
            EditReport(Convert.ToString(activeRow.Cells[COL_FILEPATH].Value));
        }
        #endregion // EditReport

        #region IsParentReportRow

        /// <summary>
        /// The band key comparison is case-sensitive and must match the table name set in
        /// CreateDataSource.
        /// </summary>
        private static bool IsParentReportRow(UltraGridRow row) {
            return row.Band.Key.Equals("Reports");
        }

        private static bool IsSubreportRow(UltraGridRow row) {
            return row.Band.Key.Equals("Subreports");
        }

        #endregion // IsParentReportRow

        #region SaveActiveReport

        /// <summary>
        /// Returns false when there is no SaveReport handler, no active data row, or the user
        /// declines the overwrite prompt. A parent row saves itself and each subreport whose status
        /// is not Current, passing null as the parent name for itself and its name for the
        /// children; a subreport row saves just that file whatever its status. Example: parent
        /// Older with children Current and NotStored raises two events, the parent first.
        /// </summary>
        private bool SaveActiveReport() {
            if (this.SaveReport != null) {
                UltraGridRow row = gridReports.ActiveRow;
                if (row == null || !row.IsDataRow) {
                    return false;
                }

                StoredReportStatus status = (StoredReportStatus)row.Cells[COL_STORED_REPORT_STATUS].Value;
                // The prompt considers only the clicked row's own status.
                if (status == StoredReportStatus.Newer) {
                    string reportName = Convert.ToString(row.Cells[COL_NAME].Value);
                    if (MessageBox.Show(
                        "The stored report '" + reportName + "' appears to be newer. " + Environment.NewLine + Environment.NewLine + "Are you sure that you want to overwrite the stored report?",
                        "Warning",
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Warning) == DialogResult.No) {
                        return false;
                    }
                }

                List<TalriTia.Core.Tuple<string, string>> changedReportFilepaths = new List<TalriTia.Core.Tuple<string, string>>();

                if (IsParentReportRow(row)) {
                    string parentReportName = Convert.ToString(row.Cells[COL_NAME].Value);

                    if (status != StoredReportStatus.Current) {
                        string filepath = Convert.ToString(row.Cells[COL_FILEPATH].Value);
                        changedReportFilepaths.Add(new TalriTia.Core.Tuple<string, string>(filepath, null));
                    }

                    // There is a single relation, so the first child band holds all the
                    // subreports.
                    if (row.ChildBands != null && row.ChildBands.Count > 0) {
                        foreach (UltraGridRow childRow in row.ChildBands[0].Rows) {
                            status = (StoredReportStatus)childRow.Cells[COL_STORED_REPORT_STATUS].Value;

                            if (status != StoredReportStatus.Current) {
                                string filepath = Convert.ToString(childRow.Cells[COL_FILEPATH].Value);
                                changedReportFilepaths.Add(new TalriTia.Core.Tuple<string, string>(filepath, parentReportName));
                            }
                        }
                    }

                    for (int i = 0; i < changedReportFilepaths.Count; i++) {
                        string filepath = changedReportFilepaths[i].Item1;
                        this.SaveReport(this, new SaveReportEventArgs(filepath, changedReportFilepaths[i].Item2));
                    }
                } else {
                    string parentReportName = Convert.ToString(row.Cells[COL_PARENT_REPORT_NAME].Value);
                    string filepath = Convert.ToString(row.Cells[COL_FILEPATH].Value);

                    this.SaveReport(this, new SaveReportEventArgs(filepath, parentReportName));
                }

                // The refresh recomputes every status, so saved rows read against their new stored
                // copies.
                RefreshReports();
                return true;
            }

            return false;
        }
        #endregion // SaveActiveReport

        #region gridReports_ClickCellButton

        /// <summary>
        /// Buttons in the Edit column open Report Builder; the save button inside a Name cell
        /// triggers a save.
        /// </summary>
        private void gridReports_ClickCellButton(object sender, CellEventArgs e) {
            string key = e.Cell.Column.Key;
            if (key.Equals(COL_EDIT_REPORT)) {
                EditActiveReport();
            } else if (key.Equals(COL_NAME)) {
                gridReports.PerformAction(UltraGridAction.EnterEditMode);

                SaveActiveReport();
            }
        }

        #endregion // gridReports_ClickCellButton
        #endregion // PublicMethods

        #region OnGetStoredReport

        /// <summary>
        /// With several handlers attached to this Func event, only the last handler's return value
        /// is used, as with any multicast delegate.
        /// </summary>
        public ReportFile OnGetStoredReport(string reportName) {
            if (this.GetStoredReport != null) {
                return this.GetStoredReport(reportName);
            }
            return null;
        }

        /// <summary>
        /// ParentReportName is null for a top-level report and holds the parent's name for a
        /// subreport, as SaveActiveReport passes it; the one-argument constructor leaves it null.
        /// </summary>
        public class SaveReportEventArgs : EventArgs {
            public SaveReportEventArgs(string reportPath) {
                ReportPath = reportPath;
            }

            public SaveReportEventArgs(string reportPath, string parentReportName) {
                ReportPath = reportPath;
                ParentReportName = parentReportName;
            }

            public string ReportPath { get; private set; }
            
            public string ParentReportName { get; private set; }
        }

        #endregion // OnGetStoredReport
        #endregion // Methods

        #region SetupContextMenu

        /// <summary>
        /// The menu is built once. Separators from IsFirstInGroup give the groups: Show in Explorer
        /// with Refresh, New with Edit, Save when allowed, View Report Code Library, and Run. Save
        /// is added only when AllowSave is true at this point, which is why MouseUp checks that it
        /// exists.
        /// </summary>
        private void SetupContextMenu() {
            // Tool keys are random GUIDs, so a tool is identified only by comparing with these
            // properties' Key, as ToolClick and MouseUp do.
            _contextMenu = new PopupMenuTool(Guid.NewGuid().ToString());
            ultraToolbarsManager1.Tools.Add(_contextMenu);

            _contextMenu.Tools.AddTool(ShowInExplorerTool.Key);
            _contextMenu.Tools.AddTool(RefreshTool.Key);
            _contextMenu.Tools.AddTool(NewTool.Key).InstanceProps.IsFirstInGroup = true;
            _contextMenu.Tools.AddTool(EditTool.Key);
            if (this.AllowSave) {
                _contextMenu.Tools.AddTool(SaveTool.Key).InstanceProps.IsFirstInGroup = true;
            }
            _contextMenu.Tools.AddTool(ViewReportCodeLibraryTool.Key).InstanceProps.IsFirstInGroup = true;
            _contextMenu.Tools.AddTool(RunTool.Key).InstanceProps.IsFirstInGroup = true;
        }

        #endregion // SetupContextMenu

        #region Tools

        #region ShowInExplorerTool

        /// <summary>
        /// Reading any of these properties creates and registers its tool on first use; ToolClick
        /// and MouseUp read SaveTool even when it was never added to the menu, which creates it in
        /// the manager.
        /// </summary>
        private ButtonTool ShowInExplorerTool {
            get {
                if (null == _showInExplorerTool) {
                    _showInExplorerTool = new ButtonTool(Guid.NewGuid().ToString());
                    _showInExplorerTool.SharedProps.Caption = "Show in Explorer";
                    _showInExplorerTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.OpenFolder_16x16;
                    ultraToolbarsManager1.Tools.Add(_showInExplorerTool);
                }
                return _showInExplorerTool;
            }
        }

        #endregion // ShowInExplorerTool

        #region RunTool

        private ButtonTool RunTool {
            get {
                if (null == _runTool) {
                    _runTool = new ButtonTool(Guid.NewGuid().ToString());
                    _runTool.SharedProps.Caption = "Run";
                    _runTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Run_Small;
                    ultraToolbarsManager1.Tools.Add(_runTool);
                }
                return _runTool;
            }
        }
        #endregion // RunTool

        #region NewTool

        private ButtonTool NewTool {
            get {
                if (null == _newTool) {
                    _newTool = new ButtonTool(Guid.NewGuid().ToString());
                    _newTool.SharedProps.Caption = "New";
                    _newTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Add_Small;
                    ultraToolbarsManager1.Tools.Add(_newTool);
                }
                return _newTool;
            }
        }
        #endregion // NewTool

        #region EditTool

        private ButtonTool EditTool {
            get {
                if (null == _editTool) {
                    _editTool = new ButtonTool(Guid.NewGuid().ToString());
                    _editTool.SharedProps.Caption = COL_EDIT_REPORT;
                    _editTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.ReportBuilder_16x16;
                    ultraToolbarsManager1.Tools.Add(_editTool);
                }
                return _editTool;
            }
        }

        #endregion // EditTool

        #region SaveTool

        private ButtonTool SaveTool {
            get {
                if (null == _saveTool) {
                    _saveTool = new ButtonTool(Guid.NewGuid().ToString());
                    _saveTool.SharedProps.Caption = COL_SAVE_REPORT;
                    _saveTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Save_Small;
                    ultraToolbarsManager1.Tools.Add(_saveTool);
                }
                return _saveTool;
            }
        }
        #endregion // SaveTool

        #region RefreshTool

        private ButtonTool RefreshTool {
            get {
                if (null == _refreshTool) {
                    _refreshTool = new ButtonTool(Guid.NewGuid().ToString());
                    _refreshTool.SharedProps.Caption = "Refresh";
                    _refreshTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Refresh_Green_16x16;
                    ultraToolbarsManager1.Tools.Add(_refreshTool);
                }
                return _refreshTool;
            }
        }
        #endregion // RefreshTool

        #region ReportCodeLibraryTool

        private ButtonTool ViewReportCodeLibraryTool {
            get {
                if (null == _viewReportCodeTool) {
                    _viewReportCodeTool = new ButtonTool(Guid.NewGuid().ToString());
                    _viewReportCodeTool.SharedProps.Caption = "View Report Code Library";
                    _viewReportCodeTool.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.SourceCode_16x16;
                    ultraToolbarsManager1.Tools.Add(_viewReportCodeTool);
                }
                return _viewReportCodeTool;
            }
        }

        #endregion // ReportCodeLibraryTool
        #endregion // Tools

        #region ultraToolbarsManager1_ToolClick
        
        /// <summary>
        /// Compares the clicked key against each tool property in turn. Show in Explorer receives
        /// ActiveReportPath, which is null when no data row is active, and Refresh also rechecks
        /// the code library, swallowing any failure there.
        /// </summary>
        private void ultraToolbarsManager1_ToolClick(object sender, ToolClickEventArgs e) {
            string toolKey = e.Tool.Key;
            if (toolKey.Equals(ShowInExplorerTool.Key)) {
                ReportBuilderUtils.OpenReportInExplorer(ActiveReportPath);
            } else if (toolKey.Equals(EditTool.Key)) {
                EditActiveReport();
            } else if (toolKey.Equals(SaveTool.Key)) {
                SaveActiveReport();
            } else if (toolKey.Equals(RefreshTool.Key)) {
                RefreshReports();
                try {
                    CheckReportBuilderCodeLibraryState();
                } catch (Exception) { }
            } else if (toolKey.Equals(RunTool.Key)) {
                RunActiveReport();
            } else if (toolKey.Equals(NewTool.Key)) {
                CreateNewReport();
            } else if (toolKey.Equals(ViewReportCodeLibraryTool.Key)) {
                // Keeps a single viewer: a new one is created only when none exists or the
                // previous one was closed and disposed.
                if (frmReportCodeViewer == null || frmReportCodeViewer.IsDisposed) {
                    frmReportCodeViewer = new ElvetixReportCodeViewerForm();
                    frmReportCodeViewer.Show();
                } else {
                    frmReportCodeViewer.BringToFront();
                }
            }
        }

        #region SetReportBuilderLibraryUpdateLinkVisible

        /// <summary>
        /// Repeated calls with the same flag do nothing. Showing inserts an absolute-height row
        /// style, sized to the link height plus 6, just after the grid's row and places the link
        /// there; hiding removes that style by the link's current row index and drops the control,
        /// so the next show builds a fresh one.
        /// </summary>
        private void SetReportBuilderLibraryUpdateLinkVisible(bool visible) {
            if (visible) {
                if (linkLibraryUpdate == null) {
                    linkLibraryUpdate = new UltraFormattedLinkLabel();
                    linkLibraryUpdate.Value = @"<a href=""update"">Click here to update the report code library</a>";
                    linkLibraryUpdate.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;

                    int currentRow = layoutMain.GetRow(gridReports);
                    currentRow++;
                    layoutMain.RowStyles.Insert(currentRow, new RowStyle(SizeType.Absolute, linkLibraryUpdate.Height + 6));
                    layoutMain.Controls.Add(linkLibraryUpdate, 0, currentRow);


                    // The handler is detached again in the hide branch before the link is removed.
                    this.linkLibraryUpdate.LinkClicked += LinkLibraryUpdate_LinkClicked;
                }
            } else {
                if (linkLibraryUpdate != null) {
                    this.linkLibraryUpdate.LinkClicked -= LinkLibraryUpdate_LinkClicked;

                    int currentRow = layoutMain.GetRow(linkLibraryUpdate);
                    layoutMain.RowStyles.RemoveAt(currentRow);

                    layoutMain.Controls.Remove(linkLibraryUpdate);
                    linkLibraryUpdate = null;
                }
            }
        }

        #endregion // SetReportBuilderLibraryUpdateLinkVisible
        #region LinkLibraryUpdate_LinkClicked

        /// <summary>
        /// Copies each updated assembly reported for Report Builder, then rechecks, which hides the
        /// link once nothing newer remains. Failures here are not caught.
        /// </summary>
        private void LinkLibraryUpdate_LinkClicked(object sender, LinkClickedEventArgs e) {
            string[] updatedAssemblies = ReportBuilderUtils.DoesReportBuilderHaveUpdatedAssemblies(GetReportCodeDlls());
            if (updatedAssemblies != null) {
                foreach (string assemblyFilepath in updatedAssemblies) {
                    ReportBuilderUtils.CopyFileToAssemblyDirectory(assemblyFilepath);
                }
            }
            CheckReportBuilderCodeLibraryState();
        }

        #endregion // LinkLibraryUpdate_LinkClicked
        #region GetReportCodeDlls

        /// <summary>
        /// The DLLs next to this control's own assembly are the copies compared with Report
        /// Builder's.
        /// </summary>
        private string[] GetReportCodeDlls() {
            string assemblyDirectory = Path.GetDirectoryName(typeof(ReportTestBenchControl).Assembly.Location);

            return new List<string>() {
                Path.Combine(assemblyDirectory, "ElvetixReportCode.dll"),
                Path.Combine(assemblyDirectory, "zxing.dll")
            }.ToArray();
        }
        #endregion // GetReportCodeDlls

        #region DoesReportBuilderCodeLibraryNeedUpdate

        /// <summary>
        /// Both a null result and an empty array mean no update is needed.
        /// </summary>
        private bool DoesReportBuilderCodeLibraryNeedUpdate() {
            string[] updatedAssemblies = ReportBuilderUtils.DoesReportBuilderHaveUpdatedAssemblies(GetReportCodeDlls());
            return updatedAssemblies != null && updatedAssemblies.Length > 0;
        }

        #endregion // DoesReportBuilderCodeLibraryNeedUpdate
        #region CheckReportBuilderCodeLibraryState

        /// <summary>
        /// Called from the constructor, the Refresh tool and after the update link is clicked; the
        /// callers here ignore the return value.
        /// </summary>
        private bool CheckReportBuilderCodeLibraryState() {
            bool needsUpdate = DoesReportBuilderCodeLibraryNeedUpdate();
            SetReportBuilderLibraryUpdateLinkVisible(needsUpdate);
            return needsUpdate;
        }

        #endregion // CheckReportBuilderCodeLibraryState
        #endregion // ultraToolbarsManager1_ToolClick

        #region btnNew_Click

        private void btnNew_Click(object sender, EventArgs e) {
            CreateNewReport();
        }

        #endregion // btnNew_Click

        #region CreateNewReport

        /// <summary>
        /// The dialog starts in ReportsPath. After OK, the report is created with the profile from
        /// StandardParameters, which must be set with a ProfileID or the Value read throws. When no
        /// folder was chosen yet, the new report's folder becomes ReportsPath, which refreshes the
        /// grid and repoints the watcher; the new report is then selected and opened for editing.
        /// Returns false on cancel or when creation fails.
        /// </summary>
        private bool CreateNewReport() {
            using (CreateNewReportForm frm = new CreateNewReportForm()) {
                frm.InitialDirectory = ReportsPath;
                frm.InputParameterSet = ReportInputParameterSet.Standard;
                frm.IncludeElvetixReportFunctions = true;
                frm.ShowSaveAsDialogOnShown = true;

                if (frm.ShowDialog(this) == DialogResult.OK) {
                    int profileId = StandardParameters.ProfileID.Value;
                    if (frm.CreateReport(profileId)) {
                        if (String.IsNullOrEmpty(this.ReportsPath)) {
                            this.ReportsPath = Path.GetDirectoryName(frm.ReportPath);
                        }

                        // A report saved outside ReportsPath has no row, so the selection stays
                        // unchanged, but the report is still opened.
                        this.ActiveReportPath = frm.ReportPath;

                        EditReport(frm.ReportPath);
                        return true;
                    }
                }
            }
            return false;
        }

        #endregion // CreateNewReport

        #region gridReports_MouseUp

        /// <summary>
        /// On right-click the row under the mouse becomes active, and the selection is cleared
        /// unless that row was already active or selected, so a multi-row selection survives.
        /// Row-specific tools are hidden away from data rows, and the popup opens at the click
        /// point.
        /// </summary>
        private void gridReports_MouseUp(object sender, MouseEventArgs e) {
            UltraGrid actGrid = sender as UltraGrid;
            if (e.Button == MouseButtons.Right) {
                UltraGridRow clickedRow = UltraGridHelper.GetLastEnteredRow(actGrid);
                bool isDataRow = clickedRow != null && clickedRow.IsDataRow;
                if (isDataRow) {
                    if (!clickedRow.IsActiveRow && !clickedRow.Selected) {
                        actGrid.Selected.Rows.Clear();
                    }
                    actGrid.ActiveRow = clickedRow;
                }
                // The visible flags are reset on every right-click, so each popup reflects the row
                // clicked; Show in Explorer, Refresh, New and View Report Code Library stay
                // visible.
                _contextMenu.Tools[EditTool.Key].InstanceProps.Visible = isDataRow ? DefaultableBoolean.True : DefaultableBoolean.False;
                if (_contextMenu.Tools.Exists(SaveTool.Key)) {
                    _contextMenu.Tools[SaveTool.Key].InstanceProps.Visible = isDataRow ? DefaultableBoolean.True : DefaultableBoolean.False;
                }
                _contextMenu.Tools[RunTool.Key].InstanceProps.Visible = isDataRow ? DefaultableBoolean.True : DefaultableBoolean.False;

                _contextMenu.ShowPopup(actGrid.PointToScreen(e.Location), actGrid);
            }
        }
        #endregion // gridReports_MouseUp
    }
}
