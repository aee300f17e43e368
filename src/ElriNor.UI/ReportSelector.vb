' A form that lists the reports returned by ZenneRixData.GetReportNames in a grid and runs the
' report on the active row. Rows are hidden as they load unless their ReportArea is in the
' "Standard" area. The run button, a row double-click and the run button in the name cell all go
' through RunActiveReport. That method shows a progress panel, hands the row to RunReport and
' closes the panel. RunReport builds the parameters from the current user and the client export
' setting and passes them to ReportRunner.PromptAndRunReport.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports Elvetix.Core
Imports Elvetix.Reports.Win.UI
Imports Elvetix.Contracts.Data.Reports
Imports ElriNor.Core
Imports TalriTia.Windows.Drawing

Public Class ReportSelector
    Private numReports As Integer
    Private m_ds As DataSet

    Private pnlBackground As System.Windows.Forms.Panel
    ''' <summary>
    ''' Set by ShowProgressScreen and cleared by CloseProgressScreen, so it is Nothing whenever no
    ''' report is running.
    ''' </summary>
    Private progressControl As GeneratingReportMessageControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Theme and shared grid layout are set before the data source is bound below, so the
        ' column settings in ReportGrid_InitializeLayout are applied on top of them.
        Win.UI.ZenneRixUiHelper.ApplyControlTheme(ReportGrid)
        ProcessReportsButton.Appearance.Image = Win.UI.SharedResourceHelper.Run_Small
        Me.Font = GlobalLibrary.UserFont
        Win.UI.ZenneRixUiHelper.SetupGridSharedDisplayLayout(ReportGrid)
        ReportGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Icon = IconEx.FromImage(Win.UI.SharedResourceHelper.ReportsButton_Small)
        ' Add any initialization after the InitializeComponent() call.

        ReportGrid.DataSource = ZenneRixData.GetReportNames()

        InitResourceStrings()
    End Sub

    ''' <summary>
    ''' Captions are looked up by resource key once, at construction.
    ''' </summary>
    Private Sub InitResourceStrings()
        ProcessReportsButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("run_report")
        CloseButton.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("button_close")
        lblSelectReport.Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("select_report_to_run")
        Text = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("reports")
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Close()
    End Sub

    Private Sub ProcessReportsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessReportsButton.Click
        RunActiveReport()
    End Sub

    ''' <summary>
    ''' The progress panel is shown before the Try, so the Finally closes it even when a run fails.
    ''' With no usable active row, the panel opens and closes and no report runs.
    ''' </summary>
    Private Sub RunActiveReport()
        ShowProgressScreen()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim activeGridRow = ReportGrid.ActiveRow

            ' IsDataRow skips non-data rows. ListObject is a DataRowView because the grid is bound
            ' to a DataSet, as ReportGrid_InitializeLayout also assumes.
            If (activeGridRow IsNot Nothing) AndAlso activeGridRow.IsDataRow Then
                Dim reportView = CType(activeGridRow.ListObject, DataRowView)

                RunReport(reportView.Row, True)
            End If
        Catch ex As Exception
            Core.LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to run reports.")
        Finally
            CloseProgressScreen()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The row must have ID, ReportName and ReportType columns. A DBNull ID or a ReportType text
    ''' that matches no enum member throws, and the Catch below reports it under "Report Error".
    ''' </summary>
    Private Sub RunReport(ByVal drReport As DataRow, ByVal [readonly] As Boolean)

        Cursor.Current = Cursors.WaitCursor
        Try
            Dim iReportID As Integer = Convert.ToInt32(drReport("ID"))
            Dim sReportName As String = Convert.ToString(drReport("ReportName"))
            ' Parse ignores case, so the stored text only has to match a ReportType member name
            ' apart from letter case.
            Dim reportType = CType(System.Enum.Parse(GetType(Elvetix.Contracts.Data.Reports.ReportType), Convert.ToString(drReport("ReportType")), True), ReportType)

            Dim reportParams As New IntraStandardReportParameters()

            reportParams.Username = Elvetix.Contracts.Security.ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.Name
            reportParams.ProfileID = Elvetix.Contracts.Security.ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID

            ' The client setting holds the export format as a value that is cast straight to
            ' ReportExportFormatType.
            Dim exportFormat = CType(ZenneRixData.GetClientSettings().Main.ReportExportFormat, ReportExportFormatType)

            ReportRunner.PromptAndRunReport(iReportID, sReportName, reportType, reportParams, exportFormat, [readonly], True)
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, Me, "Error Running Report", "Report Error")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Splitting on every invalid character and joining with the replacement turns each such
    ''' character into one replacement. On Windows, "a/b:c" with '_' becomes "a_b_c". A null or
    ''' empty name is returned unchanged.
    ''' </summary>
    Private Function ReplaceInvalidFilenameChars(ByVal filename As String, ByVal replacement As Char) As String
        If String.IsNullOrEmpty(filename) Then Return filename
        Return String.Join(CStr(replacement), filename.Split(Path.GetInvalidFileNameChars))
    End Function

    ''' <summary>
    ''' Columns are found through the names in the first table of the bound DataSet, so a missing
    ''' ReportName or ReportDescription column throws here. Clicking a header sorts, and more than
    ''' one column can be sorted at once.
    ''' </summary>
    Private Sub ReportGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ReportGrid.InitializeLayout
        Dim ds As DataSet = CType(CType(sender, UltraGrid).DataSource, DataSet)

        Dim band As UltraGridBand = e.Layout.Bands(0)
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        Dim column As UltraGridColumn = Nothing

        column = band.Columns(ds.Tables(0).Columns("ReportName").ColumnName)
        column.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("Name")
        column.Hidden = False
        ' ActivateOnly together with EditButton lets the cell become active and show a run button
        ' that raises ClickCellButton, while the text stays read-only.
        column.CellActivation = Activation.ActivateOnly
        column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        column.CellButtonAppearance.Image = Win.UI.SharedResourceHelper.Run_Green_16x16
        column.PerformAutoResize()

        column = band.Columns(ds.Tables(0).Columns("ReportDescription").ColumnName)
        column.Header.Caption = Intra.Resources.Core.ResourceValuesContext.Instance.GetString("description")
        column.Hidden = False
        column.CellActivation = Activation.Disabled
        column.PerformAutoResize()
    End Sub

    Private Sub ReportGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ReportGrid.InitializeRow
        ' This runs for each row as it is initialized. Rows outside the "Standard" area are hidden
        ' but stay in the data source.
        Dim bIsInReportArea As Boolean = Elvetix.Core.ZenneRixDbSchema.Tables.Reports.IsInArea(Convert.ToString(e.Row.Cells("ReportArea").Value), "Standard")
        e.Row.Hidden = Not bIsInReportArea
    End Sub

    'Shows the Progress Screen
    Private Sub ShowProgressScreen()

        ' DoEvents lets the panel paint before the report run blocks the UI thread.
        progressControl = IntraRuntimeHelper.ShowProgressPanel(Of GeneratingReportMessageControl)(pnlFull)
        Application.DoEvents()
    End Sub

    'Close Progress Screen
    Private Sub CloseProgressScreen()
        IntraRuntimeHelper.CloseProgressPanel(progressControl)
        progressControl = Nothing
    End Sub

    Private Sub ReportGrid_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles ReportGrid.DoubleClickRow
        RunActiveReport()
    End Sub

    Private Sub ReportGrid_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ReportGrid.ClickCellButton
        ' The grid is repainted before the report starts.
        ReportGrid.Refresh()
        RunActiveReport()
    End Sub
End Class
