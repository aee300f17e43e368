' Shared helpers that the desktop UI calls to open dialogs and start actions: saving searches,
' attaching files, adding, editing and viewing flags, adding recipients, running asset reports,
' opening the label designer, launching web pages, dimming controls under overlays and submitting
' the manifest. Most dialog helpers create a modal dialog in a Using block, center it on the
' owner, apply the theme, then act on the result through ZenneRixData or AssetManifest.Current.
' The asset details, search and manage layouts windows are held in module fields, shown modeless
' and reused until disposed. Overlay state also lives in module fields, so each Show overlay call
' must be paired with its matching Close call.
Imports System.Drawing.Imaging
Imports System.Linq
Imports System.Diagnostics.CodeAnalysis
Imports System.Diagnostics
Imports System.ServiceModel
Imports ElriNor.DataModels
Imports Elvetix.Core
Imports Elvetix.Contracts.Data.Flags
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Contracts.Services
Imports Elvetix.Contracts.Security
Imports Elvetix.Contracts.Data.Search
Imports Elvetix.Contracts.Data.Reports
Imports Elvetix.Desktop.WebClient.Legacy.Proxies
Imports Elvetix.Reports.Win.UI
Imports ElriNor.CSharp
Imports ElriNor.Core
Imports Elvetix.Contracts.Data.Assets
Imports Elvetix.Labels
Imports GalnoRel
Imports Elvetix.Contracts.Data.Labels
Imports Elvetix.Desktop.Core
Imports Elvetix.Core.Win.UI
Imports Elvetix.Core.Win.UI.Controls
Imports TalriTia.Windows.Controls
Imports TalriTia.Windows.Controls.ControlHelpers
Imports TalriTia.Windows.Drawing
Imports Elvetix.Contracts

Public Module IntraRuntimeHelper

    ''' <summary>
    ''' The single shared asset details window. It is created on the first ShowAssetDetailsDialog
    ''' call and set back to Nothing by dlgAssetDetails_Dispose, so the next call after the form is
    ''' disposed builds a new one.
    ''' </summary>
    Private dlgAssetDetails As AssetDetailsDialog

    ''' <summary>
    ''' Overload for callers that do not need the name: the dialog starts with an empty name, and
    ''' the name the user picks is discarded.
    ''' </summary>
    Public Function ShowSaveSearchDialog(ByVal owner As IWin32Window, ByVal criteria As SearchCriteria) As Boolean
        Dim name As String = String.Empty
        Return ShowSaveSearchDialog(owner, criteria, name)
    End Function

    ''' <summary>
    '''     Saves the specified SearchCriteria object.
    ''' </summary>
    ''' <param name="criteria"></param>
    Public Function ShowSaveSearchDialog(ByVal owner As IWin32Window, ByVal criteria As SearchCriteria, ByRef name As String) As Boolean
        ' The argument is checked before any UI is shown.
        If criteria Is Nothing Then
            Throw New System.ArgumentNullException("criteria")
        End If

        ' A search with no output fields is refused with a message and never reaches the save
        ' dialog. False tells the caller that nothing was saved.
        If criteria.OutputFields Is Nothing OrElse criteria.OutputFields.Length <= 0 Then
            MessageBoxHelper.ShowInvalidSearchMessage("You must first select at least one output field.")
            Return False
        End If

        Using dlg As New SaveSearchDialog()
            dlg.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(dlg)
            dlg.SearchName = name
            ' The names already saved for the same criteria.Type are handed to the dialog, so its
            ' list is scoped to that search type.
            dlg.ExistingSavedSearchNames = ZenneRixData.GetSavedSearches(criteria.Type)

            ' Only an OK result writes anything. Cancel skips the save and falls through to the
            ' final Return True, so True alone does not prove a save happened.
            If (dlg.ShowDialog(owner) = DialogResult.OK) Then
                Cursor.Current = Cursors.WaitCursor
                Try
                    ZenneRixData.UpdateSavedSearch(dlg.SearchName, criteria)
                    ' The ByRef name is updated only after UpdateSavedSearch succeeds, so on an
                    ' error the caller keeps the name it passed in.
                    name = dlg.SearchName
                Catch ex As Exception
                    LoggingHandler.DisplayAndHandleError(ex, "An error occurred while trying to save.")
                    Return False
                Finally
                    ' Runs on the error path as well, so the wait cursor is reset even when the
                    ' Catch returns False.
                    Cursor.Current = Cursors.Default
                End Try
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    '''     Shows the attach files dialog and attaches the specified files to the manifest.
    ''' </summary>
    ''' <param name="files"></param>
    ''' <remarks></remarks>
    Public Function ShowAttachFilesDialog(ByVal owner As IWin32Window, ByVal files As String()) As Boolean

        ' A null or empty list returns False without prompting the user.
        If (files Is Nothing OrElse files.Length <= 0) Then
            Return False
        End If

        ' The user picks how values are applied to the new assets. None is treated as a cancel,
        ' and no file is added.
        Dim applyStyle As ValueAssignmentOptions = ApplyToAssetsDialog.PromptUser()

        If (applyStyle <> ValueAssignmentOptions.None) Then
            ' Loop through the files and add them to the manifest.
            For Each f In files
                ' Each file gets its own Try, so a failing file shows its own error and the loop
                ' goes on with the rest. The method still returns True when some or all files
                ' failed.
                Try
                    AssetManifest.Current.AddFile(f, applyStyle)
                Catch ex As Exception
                    MessageBoxHelper.ShowAddFileErrorMessage(ex, f)
                End Try
            Next

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    '''     Launches the appropriate edit alert dialog if one exists.
    ''' </summary>
    ''' <param name="alert"></param>
    Public Function ShowEditAlertDialog(ByVal owner As IWin32Window, ByVal alert As FlagRecord) As Boolean
        If alert Is Nothing Then
            Throw New ArgumentNullException("alert")
        End If

        ' Asset and recipient flags open their add/edit dialogs with the id locked (False). Any
        ' other FlagType throws.
        Select Case alert.FlagType
            Case FlagType.AssetFlag
                Return ShowAddEditAssetAlertDialog(owner, alert, False)

            Case FlagType.RecipientFlag
                Return ShowAddEditRecipientAlertDialog(owner, alert, False)
            Case Else
                Throw New ArgumentException("Invalid Alert Type: " + alert.FlagType.ToString(), "alert")
        End Select
    End Function

    ''' <summary>
    '''     Shows the Add Asset Alert dialog.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ShowAddAssetAlertDialog(ByVal owner As IWin32Window) As Boolean
        ' Starts from no flag record and leaves the asset id editable.
        Dim alert As FlagRecord = Nothing
        Return ShowAddEditAssetAlertDialog(owner, alert, True)
    End Function

    Public Function ShowAddAssetAlertDialog(ByVal owner As IWin32Window, ByVal assetId As String) As Boolean
        ' Prefills a new active flag owned by the current user for the given asset, running from
        ' today to the date seven days ahead. For example, a call at 15:00 on the 10th gives
        ' StartDate the 10th at 00:00 and EndDate the 17th at 00:00. The asset id stays editable.
        Dim alert As New FlagRecord()
        alert.IsActive = True
        alert.Owner = ZenneRixUserPrincipal.Current.Identity.Name
        alert.RefId = assetId
        alert.StartDate = DateTime.Today
        alert.EndDate = DateTime.Now.AddDays(7).Date
        Return ShowAddEditAssetAlertDialog(owner, alert, True)
    End Function

    ''' <summary>
    ''' Thin wrapper. The flag is passed ByRef so the dialog can hand back the record it edited or
    ''' built.
    ''' </summary>
    Public Function ShowAddEditAssetAlertDialog(ByVal owner As IWin32Window, ByRef alert As FlagRecord, ByVal bCanEditAssetId As Boolean) As Boolean
        Return AddAssetFlagDialog2.ShowAddEditAssetAlertDialog(owner, alert, bCanEditAssetId)
    End Function

    ''' <summary>
    '''     Shows the Add Recipient Alert dialog.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ShowAddRecipientAlertDialog(ByVal owner As IWin32Window) As Boolean
        ' With a Nothing empId, the prefilled flag gets no RefId.
        Return ShowAddRecipientAlertDialog(owner, Nothing)
    End Function

    Public Function ShowAddRecipientAlertDialog(ByVal owner As IWin32Window, ByVal empId As String) As Boolean
        ' Same prefill as the asset overload: active, owned by the current user, today through the
        ' date seven days ahead.
        Dim alert As New FlagRecord()
        alert.IsActive = True
        alert.Owner = ZenneRixUserPrincipal.Current.Identity.Name
        alert.RefId = empId
        alert.StartDate = DateTime.Today
        alert.EndDate = DateTime.Now.AddDays(7).Date
        Return ShowAddEditRecipientAlertDialog(owner, alert, True)
    End Function

    ''' <summary>
    ''' Thin wrapper. ByRef lets the recipient flag dialog replace the caller's record.
    ''' </summary>
    Public Function ShowAddEditRecipientAlertDialog(ByVal owner As IWin32Window, ByRef alert As FlagRecord, ByVal bCanEditRecipId As Boolean) As Boolean
        Return AddRecipientFlagDialog.ShowAddEditRecipientAlertDialog(owner, alert, bCanEditRecipId)
    End Function

    ''' <summary>
    '''     Shows the alert details dialog for the specified Flag.
    ''' </summary>
    ''' <param name="alert"></param>
    Public Sub ShowAlertDetailsDialog(ByVal owner As IWin32Window, ByVal alert As FlagRecord)
        ' A null flag is rejected before the dialog is built.
        If (alert Is Nothing) Then
            Throw New System.ArgumentException("alert")
        End If

        Using dlg As New FlagDetailsDialog(alert)
            dlg.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(dlg)
            If (dlg.ShowDialog(owner) = DialogResult.OK) Then
                ' The details dialog reports which action the user chose. Edit reopens the
                ' matching edit dialog for the same flag. Delete removes the flag on the server by
                ' Id, then from the current manifest's Flags. The local removal runs only if
                ' DeleteFlag did not throw, and nothing here catches, so errors go back to the
                ' caller.
                Select Case dlg.FlagOp
                    Case FlagOperation.Edit
                        ShowEditAlertDialog(owner, alert)
                    Case FlagOperation.Delete
                        ZenneRixData.DeleteFlag(alert.Id)
                        AssetManifest.Current.Flags.Remove(alert)
                    Case Else

                End Select
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 	Shows the Add New Recipient dialog.
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <param name="recipType"></param>
    ''' <returns></returns>
    Public Function ShowAddNewRecipientDialog(ByVal owner As IWin32Window, ByVal recipType As RecipientType) As RecipientRecord
        ' Stays Nothing unless a recipient is added.
        Dim retVal As RecipientRecord = Nothing

        Using dlg As New AddNewRecipientDialog()
            dlg.RecipientType = recipType
            dlg.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(dlg)
            ' The dialog is shown again only after a duplicate-ID fault, so the user can enter
            ' another id. Success and other errors exit the loop. Example: OK with a duplicate id
            ' sets retVal to Nothing and loops; Cancel on the next showing ends the loop and
            ' Nothing is returned.
            While (dlg.ShowDialog(owner) = DialogResult.OK)
                retVal = dlg.Recipient
                Try
                    Dim result As AddNewRecipientReturn = Nothing
                    result = ZenneRixData.AddRecipient(retVal)
                    If (result IsNot Nothing) Then
                        ' The record returned by AddRecipient replaces the one the user typed, so
                        ' the caller gets the stored version. A Nothing result yields Nothing.
                        retVal = result.Recipient
                    Else
                        retVal = Nothing
                    End If
                    Exit While
                Catch ex2 As FaultException(Of DuplicateRecipientException)
                    MessageBoxHelper.ShowErrorMessage(owner, "A Recipient with that ID already exists in the system.  Please enter a new one.", ex2)
                    retVal = Nothing
                Catch ex As Exception
                    ' Unexpected errors are shown and logged, then the loop ends without
                    ' re-prompting.
                    LoggingHandler.DisplayAndHandleError(ex, "An error occurred adding a new recipient.")
                    Exit While
                End Try
            End While
        End Using

        Return retVal
    End Function

    ''' <summary>
    ''' 	Shows the Add New Recipient dialog.
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <param name="recipType"></param>
    ''' <returns></returns>
    Public Function ShowAddNewRecipientDialog2(ByVal owner As IWin32Window, ByVal recipType As RecipientType) As RecipientRecord
        ' Variant built on the shared control library dialog. It receives the recipient variable
        ' descriptions and a duplicate check scoped to the user's profile, and hides the
        ' add-as-user option. The retry loop behaves like ShowAddNewRecipientDialog.
        Dim retVal As RecipientRecord = Nothing

        'Get the recipient variables.
        Dim vars As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetRecipVars()
        Dim duplicateRecipientCondition As New DuplicateRecipientCondition()
        ' The duplicate condition is limited to the current user's profile. It is cast to the
        ' Infragistics ICondition type that the dialog constructor takes.
        duplicateRecipientCondition.ProfileId = ZenneRixUserPrincipal.Current.ZenneRixUserIdentity.ProfileID

        Using dlg As New Elvetix.Core.Win.UI.Controls.AddNewRecipientDialog(vars, DirectCast(duplicateRecipientCondition, Infragistics.Win.ICondition))
            dlg.RecipientType = recipType
            dlg.ShowAddAsUser = False
            dlg.StartPosition = FormStartPosition.CenterParent

            ZenneRixUiHelper.ApplyControlTheme(dlg)

            While (dlg.ShowDialog(owner) = DialogResult.OK)
                retVal = dlg.Recipient

                Try
                    Dim result As AddNewRecipientReturn = Nothing
                    result = ZenneRixData.AddRecipient(retVal)

                    If (result IsNot Nothing) Then
                        retVal = result.Recipient
                    Else
                        retVal = Nothing
                    End If

                    Exit While
                Catch ex2 As FaultException(Of DuplicateRecipientException)
                    MessageBoxHelper.ShowErrorMessage(owner, "A Recipient with that ID already exists in the system.  Please enter a new one.", ex2)
                    retVal = Nothing
                Catch ex As Exception
                    LoggingHandler.DisplayAndHandleError(ex, "An error occurred adding a new recipient.")
                    Exit While
                End Try
            End While
        End Using

        Return retVal
    End Function


    ''' <summary>
    '''     Runs the specified report against a group of assets.
    ''' </summary>
    ''' <param name="reportId"></param>
    ''' <param name="assetIds"></param>
    ''' <remarks></remarks>
    Public Function RunAssetDetailsReport(ByVal reportId As Integer?, ByVal [readonly] As Boolean, ByVal ParamArray assetIds As String()) As Boolean
        ' The last-used export format is read from client settings and passed ByRef to
        ' RunAssetReport, which may change it. It is written back only when the run succeeds, so
        ' the next run starts with that format.
        Dim format As ReportExportFormatType = CType(ZenneRixData.GetClientSettings().Main.AssetDetailsReportFormat, ReportExportFormatType)
        If RunAssetReport(reportId, "Asset Details Report", format, [readonly], assetIds) Then
            ZenneRixData.GetClientSettings().Main.AssetDetailsReportFormat = CType(format, Integer)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    '''     Runs the specified report against a group of assets.
    ''' </summary>
    ''' <param name="reportId"></param>
    ''' <param name="assetIds"></param>
    ''' <remarks></remarks>
    Public Function RunSearchExportReport(ByVal reportId As Integer?, ByVal [readonly] As Boolean, ByVal ParamArray assetIds As String()) As Boolean
        ' Same round-trip as RunAssetDetailsReport, but through the separate
        ' SearchExportReportFormat setting.
        Dim format As ReportExportFormatType = CType(ZenneRixData.GetClientSettings().Main.SearchExportReportFormat, ReportExportFormatType)
        If RunAssetReport(reportId, "Search Export Report", format, [readonly], assetIds) Then
            ZenneRixData.GetClientSettings().Main.SearchExportReportFormat = CType(format, Integer)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs either the built-in asset report or a custom report for the given asset ids.
    ''' exportFormat is ByRef so the format chosen during a custom run can reach the caller's
    ''' settings.
    ''' </summary>
    Private Function RunAssetReport(ByVal reportId As Integer?, ByVal reportName As String, ByRef exportFormat As ReportExportFormatType, ByVal [readonly] As Boolean, ByVal ParamArray assetIds As String()) As Boolean
        ' An empty id list returns False before any service call. ParamArray passes an empty array
        ' when no ids are given.
        If assetIds.Length <= 0 Then
            Return False
        End If

        Dim internalReportId As Integer
        Dim bUseIntraReport As Boolean = False

        'No Report Id was specified so we are going to default to use the Intra Report.

        If reportId.HasValue Then
            internalReportId = reportId.Value

            ' An id with no report details falls back to the built-in asset report. Traces:
            ' reportId Nothing gives BuiltInReportId.Asset; an id whose GetReportDetails returns
            ' Nothing also gives Asset; passing BuiltInReportId.Asset explicitly lands on the
            ' built-in path too.
            Dim report As DataRow = ZenneRixData.GetReportDetails(internalReportId)
            'Check to see if the report was found.
            If report Is Nothing Then
                internalReportId = BuiltInReportId.Asset
            End If
        Else
            internalReportId = BuiltInReportId.Asset
        End If

        If (internalReportId = BuiltInReportId.Asset) Then
            bUseIntraReport = True
        End If

        ' The report input values from the asset ids are used only by the built-in path. The
        ' standard parameters from the current profile are used by both paths.
        Dim reportInputValues As ReportParameterInputValue() = AssetReportParameters.CreateReportInputValue(assetIds)
        Dim standardReportParams As New IntraStandardReportParameters(ZenneRixData.ProfileId)

        If bUseIntraReport Then
            ' The built-in report is generated on the server with the chosen format and readonly
            ' flag. If no file comes back, the method returns False. Otherwise the file is saved
            ' to a temp file named after reportName, and the result of ExecuteReport is returned.
            Dim reportFile As ReportFile = ZenneRixData.GenerateReport(internalReportId, standardReportParams, reportInputValues, exportFormat,
                                                                       [readonly])

            If reportFile Is Nothing Then
                Return False
            Else
                Return ReportRunner.ExecuteReport(
                    ReportRunner.SaveReportToTemp(reportName, reportFile.Data, reportFile.Format))
            End If

        Else
            ' Custom reports look up their type, copy the standard values and asset ids into
            ' AssetReportParameters, and let PromptAndRunReport prompt for the rest and run the
            ' report.
            Dim reportType As ReportType = ZenneRixData.GetReportType(internalReportId)

            Dim assetReportParams As New AssetReportParameters()
            assetReportParams.SetValues(standardReportParams)
            assetReportParams.AssetId.AddRange(assetIds)

            Return ReportRunner.PromptAndRunReport(internalReportId, reportName, reportType, assetReportParams, exportFormat,
                                      [readonly], True)

        End If
    End Function

    ''' <summary>
    '''    Shows the asset details dialog for the specified asset.  Only one asset details dialog is displayed at a time(this is hard coded).
    ''' </summary>
    ''' <param name="owner">The owner window</param>
    ''' <param name="assetId">The asset id on which to focus</param>
    ''' <remarks></remarks>
    Public Sub ShowAssetDetailsDialog(ByVal owner As IWin32Window, ByVal assetId As String)
        ' New Integer?() has no value, so no history entry is preselected. The next overload works
        ' out edit rights.
        ShowAssetDetailsDialog(owner, assetId, New Integer?())
    End Sub

    ''' <summary>
    '''    Shows the asset details dialog for the specified asset.  Only one asset details dialog is displayed at a time(this is hard coded).
    ''' </summary>
    ''' <param name="owner">The owner window</param>
    ''' <param name="assetId">The asset id on which to focus</param>
    ''' <remarks></remarks>
    Public Sub ShowAssetDetailsDialog(ByVal owner As IWin32Window, ByVal assetId As String, ByVal selectedAssetHistory As Integer?)
        ' Editing is allowed only when the current user holds the AssetData access function.
        ShowAssetDetailsDialog(owner, assetId, ZenneRixUserPrincipal.Current.IsInRole(ZenneRixAccessFunctions.AssetData),
                               selectedAssetHistory)
    End Sub

    Public Sub ShowAssetDetailsDialog(ByVal owner As IWin32Window, ByVal assetId As String, ByVal bCanEdit As Boolean)
        ' Nothing for an Integer? means no history entry is selected.
        ShowAssetDetailsDialog(owner, assetId, bCanEdit, Nothing)
    End Sub

    Public Sub ShowAssetDetailsDialog(ByVal owner As IWin32Window, ByVal assetId As String, ByVal bCanEdit As Boolean,
                                      ByVal selectedAssetHistory As Integer?)
        ' The form is created once and themed, and its Disposed handler clears the field. It opens
        ' modeless and centered on the screen, so owner has no effect on where it appears.
        If (dlgAssetDetails Is Nothing) Then
            dlgAssetDetails = New AssetDetailsDialog()
            AddHandler dlgAssetDetails.Disposed, AddressOf dlgAssetDetails_Dispose
            ZenneRixUiHelper.ApplyControlTheme(dlgAssetDetails)
            dlgAssetDetails.StartPosition = FormStartPosition.CenterScreen
        End If

        ' Each call retargets the same window to the new asset and edit mode before the history
        ' selection is set.
        dlgAssetDetails.ShowAsset(assetId, bCanEdit)
        dlgAssetDetails.SelectedAssetHistory = selectedAssetHistory
        dlgAssetDetails.Show()
        ' Brings an already open window forward when it is reused.
        dlgAssetDetails.BringToFront()
    End Sub

    Private Sub dlgAssetDetails_Dispose(ByVal sender As Object, ByVal e As EventArgs)
        ' Unhooks the handler and clears the field, so the next ShowAssetDetailsDialog call
        ' creates a fresh form instead of using the disposed one.
        RemoveHandler dlgAssetDetails.Disposed, AddressOf dlgAssetDetails_Dispose
        dlgAssetDetails = Nothing
    End Sub

    ''' <summary>
    '''     launches the ZenneRix web site.
    ''' </summary>
    Public Function LaunchWebSite() As Boolean
        Try
            ' The web URL comes from the desktop service.
            Dim url As String = IntraDesktopServiceProxy.Instance.Service.GetWebUrl()

            If String.IsNullOrEmpty(url) OrElse
               String.IsNullOrEmpty(url.Trim()) OrElse
               String.Equals("http://", url.Trim(), StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals("https://", url.Trim(), StringComparison.OrdinalIgnoreCase) Then

                MessageBox.Show(
                    "The ZenneRix Web URL has not been configured.  Please have an administrator configure this URL in order to enable this feature.",
                    "Invalid ZenneRix Web URL", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            Else
                ' UseShellExecute lets the shell open the URL with its default handler. The Using
                ' block disposes only the Process object, not the launched browser.
                Using p As New Process()
                    p.StartInfo.UseShellExecute = True
                    p.StartInfo.FileName = url
                    p.Start()
                End Using
            End If


            Return True
        Catch ex As Exception
            ' Failures from the service call or Process.Start are shown and logged, and the method
            ' falls through to False.
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to launch the ZenneRix Website.")
        End Try

        Return False
    End Function


    ''' <summary>
    '''     Launches the ZenneRix reports web site.
    ''' </summary>
    Public Function LaunchReportsWebSite() As Boolean
        Try
            ' The URL is used exactly as returned, with no configured-check. Any failure is shown
            ' and logged by the handler below and yields False.
            Dim url As String = IntraDesktopServiceProxy.Instance.Service.GetWebReportsUrl()

            Using p As New Process()
                p.StartInfo.UseShellExecute = True
                p.StartInfo.FileName = url
                p.Start()
            End Using

            Return True
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred trying to launch the ZenneRix Website.")
        End Try

        Return False
    End Function

    ''' <summary>
    '''     Displays the label selection dialog.
    ''' </summary>
    ''' <returns></returns>
    Public Function ShowLabelSelectionDialog(ByVal owner As IWin32Window) As LabelRecord
        ' The chosen label is read before the Using block disposes the dialog. Any result other
        ' than OK returns Nothing.
        Using d As New LabelDialog
            d.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(d)
            If d.ShowDialog(owner) = DialogResult.OK Then
                Return d.LabelRecord
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    '''     Shows the GalnoRel.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ShowGalnoRel(ByVal owner As IWin32Window) As Boolean

        ' The designer opens with the preferred print method. Whatever method is selected when it
        ' closes is saved back to client settings, whatever the dialog result. The function
        ' returns True in every case.
        Using f As New IntraDesigner
            f.StartPosition = FormStartPosition.CenterParent
            f.LabelPrintMethod = CType(ZenneRixData.GetClientSettings().Main.PreferredLabelPrintMethod, LabelPrintMethod)
            f.ShowDialog(owner)
            ZenneRixData.GetClientSettings().Main.PreferredLabelPrintMethod = CType(f.LabelPrintMethod, Integer)
        End Using

        Return True
    End Function

    ''' <summary>
    '''     Opens the specified label in the designer.
    ''' </summary>
    ''' <param name="labelId"></param>
    ''' <remarks></remarks>
    Public Sub ShowGalnoRel(ByVal owner As IWin32Window, ByVal labelId As Integer)
        ' Same print-method round-trip as ShowGalnoRel(owner), but the given label is loaded
        ' first.
        Using designer As New IntraDesigner
            designer.StartPosition = FormStartPosition.CenterParent
            designer.LabelPrintMethod = CType(ZenneRixData.GetClientSettings().Main.PreferredLabelPrintMethod, LabelPrintMethod)
            designer.LoadLabel(labelId)

            designer.ShowDialog(owner)
            ZenneRixData.GetClientSettings().Main.PreferredLabelPrintMethod = CType(designer.LabelPrintMethod, Integer)

            ' LabelPrinter.ClearLabels is called only when the designer reports that a label was
            ' saved.
            If (designer.SavedLabel) Then
                LabelPrinter.ClearLabels()
            End If
        End Using
    End Sub

    ''' <summary>
    '''     Shows the Reports Dialog.
    ''' </summary>
    Public Sub ShowReportsDialog(ByVal owner As IWin32Window)
        ' Modal report picker. Its result is not used.
        Using dlg As New ReportSelector()
            dlg.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(dlg)
            dlg.ShowDialog(owner)
        End Using
    End Sub

    ''' <summary>
    ''' Maps each covered control to its overlay form for ShowTranslucentPanel2. An entry is removed
    ''' and its form disposed in CloseTranslucentPanel2, which keeps one overlay per control.
    ''' </summary>
    Private _hshTranslucentBackgrounds As New Dictionary(Of Control, Form)
    ''' <summary>
    ''' The one overlay used by ShowTranslucentPanel. A second Show before Close replaces this
    ''' reference, so only the newest overlay can be closed through CloseTranslucentPanel.
    ''' </summary>
    Private _translucentPanel As Control

    Public Sub CloseTranslucentPanel()
        ' Every error during teardown is swallowed, so closing never throws to the caller.
        Try
            If _translucentPanel IsNot Nothing Then
                ' Get all picture boxes on the translucent panel
                Dim arrList As List(Of PictureBox) = ControlHelper.GetControlsOfType(Of PictureBox)(_translucentPanel, False)
                ' The panel's own BackgroundImage is cleared and disposed if set. The dimmed
                ' snapshot lives in the PictureBox handled next.
                Dim img As Image = _translucentPanel.BackgroundImage
                _translucentPanel.BackgroundImage = Nothing
                If img IsNot Nothing Then
                    img.Dispose()
                End If

                If (arrList IsNot Nothing) AndAlso (arrList.Count > 0) Then
                    ' The first PictureBox holds the snapshot made by ShowTranslucentPanel. Its
                    ' image is disposed here because the panel's Dispose does not free the image.
                    img = arrList(0).Image
                End If

                If img IsNot Nothing Then
                    img.Dispose()
                End If

                ' Remove the panel from its parent control and dispose of it.
                Dim ctrl As Control = _translucentPanel.Parent
                ' The overlay was added to the ClientArea of an UltraPanel, so it must be removed
                ' from that same collection.
                If TypeOf (ctrl) Is Infragistics.Win.Misc.UltraPanel Then
                    ctrl = (CType(ctrl, Infragistics.Win.Misc.UltraPanel)).ClientArea
                End If

                ctrl.Controls.Remove(_translucentPanel)
                _translucentPanel.Dispose()
            End If
        Catch st As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes a screenshot of parent, darkens it to 50% opacity over black, and lays it in a docked
    ''' PictureBox on a panel the size of the parent's client area, placed on top. The capture is
    ''' disposed once SetOpacity has made the dimmed copy. That copy belongs to the PictureBox until
    ''' CloseTranslucentPanel disposes it.
    ''' </summary>
    Public Sub ShowTranslucentPanel(ByVal parent As Control)
        Dim img As Image = Nothing

        Using bkImage As Image = DrawingUtils.CaptureWindowImage(parent.Handle)
            img = ImageHelper.SetOpacity(bkImage, CSng(0.5), System.Drawing.Color.Black)
        End Using

        ' Children of an UltraPanel must go into its ClientArea, and the Close methods look for
        ' the overlay there.
        If TypeOf (parent) Is Infragistics.Win.Misc.UltraPanel Then
            parent = (CType(parent, Infragistics.Win.Misc.UltraPanel)).ClientArea
        End If

        _translucentPanel = New Panel()
        Dim bg As New PictureBox()
        bg.Image = img
        bg.SizeMode = PictureBoxSizeMode.Normal
        bg.Dock = DockStyle.Fill
        _translucentPanel.Controls.Add(bg)
        ' The panel stays hidden while it is sized and added, and is shown only after it is on
        ' top.
        _translucentPanel.Visible = False

        _translucentPanel.ClientSize = parent.ClientSize
        parent.Controls.Add(_translucentPanel)
        _translucentPanel.BringToFront()
        bg.BringToFront()
        _translucentPanel.Show()
    End Sub

    ''' <summary>
    ''' Alternative overlay: a borderless black form at 30% opacity with the control's Location and
    ''' Size, owned by the control. While one exists for the same control, further calls do nothing.
    ''' </summary>
    Public Sub ShowTranslucentPanel2(ByVal ctl As Control)
        If (Not _hshTranslucentBackgrounds.ContainsKey(ctl)) Then
            Dim frm As New Form
            _hshTranslucentBackgrounds.Add(ctl, frm)
            frm.ShowIcon = False
            frm.ShowInTaskbar = False
            frm.FormBorderStyle = FormBorderStyle.None
            frm.StartPosition = FormStartPosition.Manual
            frm.Opacity = 0.3

            frm.BackColor = Color.Black
            frm.Location = ctl.Location
            frm.Size = ctl.Size
            frm.Show(ctl)
        End If
    End Sub

    ''' <summary>
    ''' Closes and disposes the overlay form and removes its entry, so a later Show can create a new
    ''' one. A control with no overlay is ignored.
    ''' </summary>
    Public Sub CloseTranslucentPanel2(ByVal ctl As Control)
        If (_hshTranslucentBackgrounds.ContainsKey(ctl)) Then
            Dim frm As Form = _hshTranslucentBackgrounds(ctl)
            frm.Close()
            frm.Dispose()
            _hshTranslucentBackgrounds.Remove(ctl)
        End If
    End Sub

    Private Sub OnTranslucentBackgroundPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Works like ShowTranslucentPanel but keeps no module state. It builds a TProgControl through
    ''' its parameterless constructor, centers it over the snapshot and returns it. The caller must
    ''' pass that control to CloseProgressPanel, which finds the overlay through the control's
    ''' Parent.
    ''' </summary>
    Public Function ShowProgressPanel(Of TProgControl As Control)(ByVal parent As Control) As TProgControl
        Dim img As Image = Nothing
        Dim translucentPanel As Panel
        Dim bg As PictureBox

        Using bkImage As Image = DrawingUtils.CaptureWindowImage(parent.Handle)
            img = ImageHelper.SetOpacity(bkImage, CSng(0.5), System.Drawing.Color.Black)
        End Using

        If TypeOf (parent) Is Infragistics.Win.Misc.UltraPanel Then
            parent = (CType(parent, Infragistics.Win.Misc.UltraPanel)).ClientArea
        End If

        translucentPanel = New Panel()
        translucentPanel = New Panel()
        bg = New PictureBox()
        bg.Image = img
        bg.SizeMode = PictureBoxSizeMode.Normal
        bg.Dock = DockStyle.Fill
        translucentPanel.Controls.Add(bg)
        translucentPanel.Visible = False

        Dim progControl = Activator.CreateInstance(Of TProgControl)()

        ' Integer division centers the control within the parent's size. Example: a parent 800 by
        ' 600 and a control 200 by 100 give Left 300 and Top 250.
        progControl.Left = (parent.Width - progControl.Width) \ 2
        progControl.Top = (parent.Height - progControl.Height) \ 2

        translucentPanel.Controls.Add(progControl)

        translucentPanel.ClientSize = parent.ClientSize
        parent.Controls.Add(translucentPanel)
        ' Z-order: the panel goes above its siblings, then the snapshot, then the progress control
        ' on top of the snapshot.
        translucentPanel.BringToFront()
        bg.BringToFront()
        progControl.BringToFront()
        translucentPanel.Show()

        Return progControl
    End Function

    ''' <summary>
    ''' Undoes ShowProgressPanel starting from the returned control. A control whose Parent is not a
    ''' Panel fails the cast, and that error is swallowed like any other teardown error.
    ''' </summary>
    Public Sub CloseProgressPanel(ByVal progControl As Control)
        Try
            If progControl IsNot Nothing Then
                ' Remove the panel from its parent control and dispose of it.
                Dim translucentPanel As Panel = CType(progControl.Parent, Panel)
                ' The progress control is removed and disposed first. Then the snapshot images are
                ' released, and finally the panel is detached from its parent and disposed.
                translucentPanel.Controls.Remove(progControl)
                progControl.Dispose()

                ' Get all picture boxes on the translucent panel
                Dim arrList As List(Of PictureBox) = ControlHelper.GetControlsOfType(Of PictureBox)(translucentPanel,
                                                                                                    False)
                Dim img As Image = translucentPanel.BackgroundImage

                translucentPanel.BackgroundImage = Nothing
                If img IsNot Nothing Then
                    img.Dispose()
                End If

                If (arrList IsNot Nothing) AndAlso (arrList.Count > 0) Then
                    img = arrList(0).Image
                End If

                If img IsNot Nothing Then
                    img.Dispose()
                End If

                Dim ctrl As Control = translucentPanel.Parent
                If TypeOf (ctrl) Is Infragistics.Win.Misc.UltraPanel Then
                    ctrl = (CType(ctrl, Infragistics.Win.Misc.UltraPanel)).ClientArea
                End If

                ctrl.Controls.Remove(translucentPanel)
                translucentPanel.Dispose()
            End If
        Catch st As Exception
        Finally
            progControl = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The single search window, reused until it is disposed.
    ''' </summary>
    Private frmSearch As SearchDialog2

    Public Function ShowSearchDialog(ByVal owner As Control) As Form
        ' A window is built only on first use or after disposal. It opens on the default tab from
        ' client settings, is shown, and is then centered over the bounds of the owner's parent
        ' form.
        If frmSearch Is Nothing OrElse frmSearch.IsDisposed Then
            frmSearch = New SearchDialog2()
            ZenneRixUiHelper.ApplyControlTheme(frmSearch)
            Dim defaultSearchType As SearchDialog2.SearchTabPage =
                    CType(ZenneRixData.GetClientSettings().Main.DefaultSearchType, SearchDialog2.SearchTabPage)
            frmSearch.SelectedTab = defaultSearchType
            frmSearch.Show()
            Dim pform As Form = ControlHelper.GetParentForm(owner)
            Dim ctrBounds As System.Drawing.Rectangle = DrawingUtils.CenterRectangle(frmSearch.Bounds, pform.Bounds)
            frmSearch.Location = New Point(ctrBounds.Left, ctrBounds.Top)
        End If

        ' A minimized window is restored before it is brought to the front, both for a new window
        ' and a reused one.
        If (frmSearch.WindowState = FormWindowState.Minimized) Then
            frmSearch.WindowState = FormWindowState.Normal
        End If

        frmSearch.BringToFront()

        Return frmSearch
    End Function

    Private dlgManageLayouts As ManageScreenLayoutsDialog

    Public Function ShowManageScreenLayoutsDialog(ByVal owner As IWin32Window) As Boolean
        ' A modeless window is opened only when no live instance exists. If one is already open,
        ' nothing happens to it. The function returns False in every case.
        If (dlgManageLayouts Is Nothing) OrElse dlgManageLayouts.IsDisposed Then
            dlgManageLayouts = New ManageScreenLayoutsDialog()
            dlgManageLayouts.StartPosition = FormStartPosition.CenterParent
            ZenneRixUiHelper.ApplyControlTheme(dlgManageLayouts)
            dlgManageLayouts.Show(owner)
        End If

        Return False
    End Function


    ''' <summary>
    '''     Displays the Add New Custom Carrier Dialog.
    ''' </summary>
    Public Function ShowAddNewCustomCarrierDialog(ByVal owner As IWin32Window, ByRef carrierName As String) As Boolean
        Try
            ' Cleared first, so the caller sees Nothing after a cancel or an error.
            carrierName = Nothing

            Using dlg As New AddCustomCarrierDialog
                dlg.StartPosition = FormStartPosition.CenterParent
                ZenneRixUiHelper.ApplyControlTheme(dlg)
                If dlg.ShowDialog(owner) = DialogResult.OK Then
                    ' The name is handed back before AddCustomCarrier runs, so the caller gets it
                    ' even if the add returns False or throws. Returning inside the Using block
                    ' still disposes the dialog.
                    carrierName = dlg.CarrierName
                    Return ZenneRixData.AddCustomCarrier(dlg.CarrierCode, dlg.CarrierName)
                End If
            End Using
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred while attempting to add a new custom carrier.")
        End Try

        Return False
    End Function

    Public Function SubmitManifest() As Boolean
        Try
            ' Processing is paused for the length of the submit. Finally resumes it and resets the
            ' cursor whether Submit succeeds, reports an error, or throws.
            AdvRelProcessor.PauseProcessing()

            Cursor.Current = Cursors.WaitCursor
            ' True only when Submit reports NoError. Any other reason returns False without a
            ' message here.
            Return AssetManifest.Current.Submit() = SubmitErrorReason.NoError
        Catch ex As Exception
            LoggingHandler.DisplayAndHandleError(ex, "An error occurred submitting the manifest.")
        Finally
            AdvRelProcessor.ResumeProcessing()
            Cursor.Current = Cursors.Default
        End Try

        Return False
    End Function
End Module
