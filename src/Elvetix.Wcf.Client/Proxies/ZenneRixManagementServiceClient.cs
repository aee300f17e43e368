/*
 * Every interface member is a one-line lambda handed to the generic Invoke. Void operations go to
 * the Action overload, which wraps the call so it returns null and follows the same path. The
 * lambda receives the service to call, so one captured call can run first against this proxy's
 * Channel and, on a retry, against whatever ManagementClient the owner holds. Members with ref or
 * out parameters cannot be written as such a lambda and repeat the try, retry and finally steps by
 * hand. Owner has to be set before a failure reaches the handler.
 */
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Calendar;
using Elvetix.Contracts.Data.Clients;
using Elvetix.Contracts.Data.ConfigurationSets;
using Elvetix.Contracts.Data.Email;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Data.License;
using Elvetix.Contracts.Data.Notifications;
using Elvetix.Contracts.Data.Profile;
using Elvetix.Contracts.Data.Query;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Stats;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Security;
using Elvetix.Core;
using Elvetix.Core.ConfigurationSets.DesktopCustomRecipientView;
using Elvetix.Core.ConfigurationSets.MobileDelivery;
using Elvetix.Core.ServiceAccounts;
using Elvetix.Core.ServiceAccounts.Accounts;
using Elvetix.Core.ServiceAccounts.Accounts.Lockers;
using Elvetix.Core.ServiceAccounts.Test;
using Elvetix.Core.Tasks;
using System;
using System.Collections.Generic;
using System.Data;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Elvetix.Contracts.Services;

namespace Elvetix.Wcf.Client.Proxies
{
    /// <summary>
    /// WCF proxy of IIntraManagementService with the same shape as the speed console proxy: each
    /// operation calls the channel, and when HandleManagementException asks for a retry the call is
    /// repeated once through the owner's ManagementClient; RetryCount is reset afterwards.
    /// </summary>
    public class ZenneRixManagementServiceClient : ClientBase<IIntraManagementService>, IIntraManagementService
    {
        /// <summary>
        /// Set only through the internal Owner setter; until then it is null and is passed to the
        /// exception handler as null.
        /// </summary>
        private ZenneRixServiceClientsManager _owner;

        public ZenneRixManagementServiceClient(Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        /// <summary>
        /// Static, so every instance of this proxy shares one value. Each call here leaves it at
        /// zero when it returns or throws.
        /// </summary>
        public static int RetryCount { get; set; }

        public ZenneRixServiceClientsManager Owner
        {
            get { return _owner; }
            internal set
            {
                // Rejects null, so once assigned, the owner can be replaced but not cleared.
                if (value == null) throw new ArgumentNullException("owner");
                _owner = value;
            }
        }

        /// <summary>
        /// Call receives the service to talk to, so the same captured arguments go out on both
        /// attempts. A retry that throws again is not caught here; it leaves Invoke after the
        /// finally block zeroes RetryCount. When the handler returns false, the bare throw rethrows
        /// the original exception with its stack trace.
        /// </summary>
        private TResult Invoke<TResult>(Func<IIntraManagementService, TResult> call)
        {
            try
            {
                // The first attempt always goes to this proxy's own channel.
                return call(Channel);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    return call(_owner.ManagementClient);
                throw;
            }
            finally
            {
                // Runs after a success, after the rethrow, and after a retry returns or throws, so
                // every exit from Invoke sets the counter to zero.
                RetryCount = 0;
            }
        }

        private void Invoke(Action<IIntraManagementService> call)
        {
            // Lets void operations share the retry and reset path: the wrapped call returns null,
            // which is discarded.
            Invoke<object>(c => { call(c); return null; });
        }

        /// <summary>
        /// Members that return a value bind to Invoke&lt;TResult&gt;, with TResult inferred from
        /// the lambda; here it is ZenneRixUserPrincipal.
        /// </summary>
        public ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo) => Invoke(c => c.AuthenticateUser(clientInfo));
        /// <summary>
        /// The new password is captured once, and a retry resends the same string.
        /// </summary>
        public bool ChangePassword(string newPassword) => Invoke(c => c.ChangePassword(newPassword));
        /// <summary>
        /// Returns ChangePasswordErrorReason rather than bool, so a reason comes back as the
        /// method's value even when no exception is thrown.
        /// </summary>
        public ChangePasswordErrorReason ResetPassword(int profileId, string username, string newPassword) => Invoke(c => c.ResetPassword(profileId, username, newPassword));
        public DataSet GetCarriers(int profileID) => Invoke(c => c.GetCarriers(profileID));
        public bool UpdateCarriers(DataSet ds) => Invoke(c => c.UpdateCarriers(ds));
        /// <summary>
        /// The lambda's body has no value, so overload resolution picks the Action overload rather
        /// than Invoke&lt;TResult&gt;.
        /// </summary>
        public void LoadDefaultCarrierServiceRelationships(int profileID) => Invoke(c => c.LoadDefaultCarrierServiceRelationships(profileID));
        /// <summary>
        /// A retry sends the same AddClientArgs object in a second request, and the int returned is
        /// the reply of whichever attempt succeeded.
        /// </summary>
        public int AddClient(AddClientArgs addClientArgs) => Invoke(c => c.AddClient(addClientArgs));
        public bool UpdateClients(DataSet dsClientList) => Invoke(c => c.UpdateClients(dsClientList));
        public bool UpdateClientConfig(DataSet dsClientConfig) => Invoke(c => c.UpdateClientConfig(dsClientConfig));
        public DataSet GetClients(int profileID) => Invoke(c => c.GetClients(profileID));
        public DataSet GetClientConfig(int profileID) => Invoke(c => c.GetClientConfig(profileID));
        /// <summary>
        /// Takes no profile id, unlike GetClientConfig; the global settings are read through their
        /// own call.
        /// </summary>
        public DataSet GetClientGlobalConfig() => Invoke(c => c.GetClientGlobalConfig());
        public void UpdateClientGlobalConfig(DataSet ds) => Invoke(c => c.UpdateClientGlobalConfig(ds));
        public DataSet GetDefaultDesktopClientConfig(int profileID) => Invoke(c => c.GetDefaultDesktopClientConfig(profileID));
        public UnauthorizedClient[] GetUnauthorizedClients(int profileID, int clientType) => Invoke(c => c.GetUnauthorizedClients(profileID, clientType));
        /// <summary>
        /// All license states go in one call. Nothing is returned, so success shows only as the
        /// absence of an exception.
        /// </summary>
        public void EnableClientLicense(AppLicenseState[] licenseStates) => Invoke(c => c.EnableClientLicense(licenseStates));
        public DataSet GetClientProcessConfig(int profileId) => Invoke(c => c.GetClientProcessConfig(profileId));
        public void UpdateClientProcessConfig(DataSet dsClientProcessConfig) => Invoke(c => c.UpdateClientProcessConfig(dsClientProcessConfig));
        public DataSet GetClientProcessAutomationRules(int profileId) => Invoke(c => c.GetClientProcessAutomationRules(profileId));
        public void UpdateClientProcessAutomationRules(DataSet dsAutomationRules) => Invoke(c => c.UpdateClientProcessAutomationRules(dsAutomationRules));
        /// <summary>
        /// The nullable dates and record limit are passed through unchanged, nulls included; what a
        /// null means is decided by the service.
        /// </summary>
        public DataSet GetEmailQueue(int profileID, DateTime? fromDate, DateTime? toDate, int? maxNumRecords) => Invoke(c => c.GetEmailQueue(profileID, fromDate, toDate, maxNumRecords));
        public DataSet GetEmailsToProcess(int profileID) => Invoke(c => c.GetEmailsToProcess(profileID));
        public void ProcessInProcessEmails(int profileID, int[] inProcessEmailIds) => Invoke(c => c.ProcessInProcessEmails(profileID, inProcessEmailIds));
        /// <summary>
        /// The ids go in as one array, and a retry sends the same array again.
        /// </summary>
        public int SendEmails(int profileID, int[] emailIds) => Invoke(c => c.SendEmails(profileID, emailIds));
        public void DeleteEmailsFromOutbox(int profileID, int[] emailIds) => Invoke(c => c.DeleteEmailsFromOutbox(profileID, emailIds));
        /// <summary>
        /// On a retry, the result is the second call's count alone, not a sum of both attempts.
        /// </summary>
        public int GenerateEmails() => Invoke(c => c.GenerateEmails());
        /// <summary>
        /// bPurgeOnlySentEmails is forwarded as given; PurgeEmailsToProcess takes no such flag.
        /// </summary>
        public bool PurgeEmailQueue(int profileID, bool bPurgeOnlySentEmails) => Invoke(c => c.PurgeEmailQueue(profileID, bPurgeOnlySentEmails));
        public bool PurgeEmailsToProcess(int profileID) => Invoke(c => c.PurgeEmailsToProcess(profileID));
        public string[] LookupDnsMxRecords(string domain) => Invoke(c => c.LookupDnsMxRecords(domain));
        public EmailLogRecord[] GetEmailLogRecords(int profileID, int max) => Invoke(c => c.GetEmailLogRecords(profileID, max));
        public byte[] GetEmailLogFile(int profileId, string emailLogID) => Invoke(c => c.GetEmailLogFile(profileId, emailLogID));
        public DataSet GetGroups(int profileID) => Invoke(c => c.GetGroups(profileID));
        public bool DoesGroupExist(string groupName, int profileID) => Invoke(c => c.DoesGroupExist(groupName, profileID));
        /// <summary>
        /// Groups, members and access travel in one call, so a retry resends all three DataSets
        /// together.
        /// </summary>
        public bool UpdateGroups(DataSet dsGroups, DataSet dsGroupMembers, DataSet dsGroupAccess) => Invoke(c => c.UpdateGroups(dsGroups, dsGroupMembers, dsGroupAccess));
        public DataSet GetGroupMembers(int profileID) => Invoke(c => c.GetGroupMembers(profileID));
        public bool DoesUserExist(string userName, int profileID) => Invoke(c => c.DoesUserExist(userName, profileID));
        public bool UpdateGroupUsers(DataSet dsGroupUsers, DataSet dsGroupMembers) => Invoke(c => c.UpdateGroupUsers(dsGroupUsers, dsGroupMembers));
        public DataSet GetUsers(int profileID) => Invoke(c => c.GetUsers(profileID));
        public DataSet GetGroupsAccess(int profileID) => Invoke(c => c.GetGroupsAccess(profileID));
        /// <summary>
        /// Returns a DataSet, unlike the login client's GetProfileList, which returns ProfileInfo
        /// records.
        /// </summary>
        public DataSet GetProfileList() => Invoke(c => c.GetProfileList());
        public bool UpdateProfileList(DataSet ds) => Invoke(c => c.UpdateProfileList(ds));
        public BeforeAddNewProfileData GetCreateNewProfileInfo() => Invoke(c => c.GetCreateNewProfileInfo());
        public int CreateNewProfile(CreateNewProfileSettings newProfileSettings) => Invoke(c => c.CreateNewProfile(newProfileSettings));
        /// <summary>
        /// bSaveData goes to the service with the profile id, and a retry resends both.
        /// </summary>
        public bool DeleteProfile(int profileID, bool bSaveData) => Invoke(c => c.DeleteProfile(profileID, bSaveData));
        public DataSet GetProfileConfig(int profileID) => Invoke(c => c.GetProfileConfig(profileID));
        public bool UpdateProfileConfig(DataSet ds) => Invoke(c => c.UpdateProfileConfig(ds));
        /// <summary>
        /// Item variables are saved with their value lists in a single call; UpdateValueLists sends
        /// only the lists.
        /// </summary>
        public bool UpdateItemVars(DataSet dsItemVars, DataSet dsValueLists, DataSet dsValueListValues) => Invoke(c => c.UpdateItemVars(dsItemVars, dsValueLists, dsValueListValues));
        public bool UpdateValueLists(DataSet dsValueLists, DataSet dsValueListValues) => Invoke(c => c.UpdateValueLists(dsValueLists, dsValueListValues));
        public DataSet GetValueListNames(int profileID) => Invoke(c => c.GetValueListNames(profileID));
        public DataSet GetValueListValues(int profileID, int valueListId) => Invoke(c => c.GetValueListValues(profileID, valueListId));
        public bool UpdateHistoryVars(DataSet dsHistoryVarNames, DataSet dsHistoryVarValues) => Invoke(c => c.UpdateHistoryVars(dsHistoryVarNames, dsHistoryVarValues));
        public bool UpdateRecipVars(DataSet ds) => Invoke(c => c.UpdateRecipVars(ds));
        /// <summary>
        /// The same pick-up variable save and reads that the legacy web client posts to
        /// lapi/mc/UpdatePickUpVars, GetPickUpVars and GetPickUpVarValues, made here over WCF.
        /// </summary>
        public bool UpdatePickUpVars(DataSet dsPickupVars, DataSet dsPickupVarValues) => Invoke(c => c.UpdatePickUpVars(dsPickupVars, dsPickupVarValues));
        public DataSet GetItemVars(int profileID) => Invoke(c => c.GetItemVars(profileID));
        public DataSet GetHistoryVars(int profileID) => Invoke(c => c.GetHistoryVars(profileID));
        public DataSet GetHistoryVarValues(int profileID) => Invoke(c => c.GetHistoryVarValues(profileID));
        public DataSet GetItemVarValues(int profileID) => Invoke(c => c.GetItemVarValues(profileID));
        public DataSet GetRecipVars(int profileID) => Invoke(c => c.GetRecipVars(profileID));
        public DataSet GetPickUpVars(int profileID) => Invoke(c => c.GetPickUpVars(profileID));
        public DataSet GetPickUpVarValues(int profileID) => Invoke(c => c.GetPickUpVarValues(profileID));
        public DataSet GetAllFlags(int profileID) => Invoke(c => c.GetAllFlags(profileID));
        public bool UpdateFlags(DataSet ds) => Invoke(c => c.UpdateFlags(ds));
        public DataSet GetLabels(int profileID) => Invoke(c => c.GetLabels(profileID));
        public bool UpdateLabels(DataSet ds) => Invoke(c => c.UpdateLabels(ds));
        public void UpdateScreenLayouts(DataSet dsScreenLayouts) => Invoke(c => c.UpdateScreenLayouts(dsScreenLayouts));
        public DataSet GetScreenLayouts(int profileId) => Invoke(c => c.GetScreenLayouts(profileId));
        /// <summary>
        /// layoutId is nullable and forwarded as given; the int returned is the reply of whichever
        /// attempt succeeded.
        /// </summary>
        public int AddUpdateScreenLayout(int profileId, int? layoutId, ScreenLayoutRecord screenLayoutInfo) => Invoke(c => c.AddUpdateScreenLayout(profileId, layoutId, screenLayoutInfo));
        /// <summary>
        /// The license calls are separate operations, each retried on its own; Invoke ties no retry
        /// of EndLicenseUpdateAndApply to an earlier BeginLicenseUpdate.
        /// </summary>
        public string BeginLicenseUpdate() => Invoke(c => c.BeginLicenseUpdate());
        public bool EndLicenseUpdateAndApply(string signature, string license) => Invoke(c => c.EndLicenseUpdateAndApply(signature, license));
        public bool IsAppLicensed() => Invoke(c => c.IsAppLicensed());
        public ZenneRixLicenseInformation RetrieveLicenseInformation() => Invoke(c => c.RetrieveLicenseInformation());
        public ZenneRixServerInformation GetServerInformation() => Invoke(c => c.GetServerInformation());
        public DataSet GetGlobalConfig() => Invoke(c => c.GetGlobalConfig());
        public bool UpdateGlobalConfig(DataSet ds) => Invoke(c => c.UpdateGlobalConfig(ds));
        /// <summary>
        /// The collection passed in is sent as given; the result is whatever collection the service
        /// returns.
        /// </summary>
        public IntraImageDataCollection GetImageData(int profileId, IntraImageDataCollection imagesToReturn) => Invoke(c => c.GetImageData(profileId, imagesToReturn));
        /// <summary>
        /// paramValue is typed object, so any value is forwarded as given.
        /// </summary>
        public IntraValueListItem[] GetIntraListValues(int profileId, IntraValueListType listType, object paramValue) => Invoke(c => c.GetIntraListValues(profileId, listType, paramValue));
        public DataSet GetAdvancedRelationshipsDesktop(int profileID) => Invoke(c => c.GetAdvancedRelationshipsDesktop(profileID));
        public bool UpdateAdvancedRelationshipsDesktop(DataSet dsAdvRelsDesktop) => Invoke(c => c.UpdateAdvancedRelationshipsDesktop(dsAdvRelsDesktop));
        public DataSet GetAdvancedRelationshipsMobile(int profileID) => Invoke(c => c.GetAdvancedRelationshipsMobile(profileID));
        public bool UpdateAdvancedRelationshipsMobile(DataSet dsAdvRelsMobile) => Invoke(c => c.UpdateAdvancedRelationshipsMobile(dsAdvRelsMobile));
        public bool UpdateRecipientsAndLocations(DataSet ds) => Invoke(c => c.UpdateRecipientsAndLocations(ds));
        /// <summary>
        /// Recipient, new user and group ids go in one call, so a retry resends all of them
        /// together.
        /// </summary>
        public AddNewRecipientReturn AddRecipient(int profileID, RecipientRecord recipient, GroupUserRecord newUser, int[] assignedGroups) => Invoke(c => c.AddRecipient(profileID, recipient, newUser, assignedGroups));
        public DataSet GetRecipientsAndLocations(int profileID) => Invoke(c => c.GetRecipientsAndLocations(profileID));
        public DataSet GetFilteredRecipients(int profileId, RecipientFilterClause[] recipientFilter) => Invoke(c => c.GetFilteredRecipients(profileId, recipientFilter));
        /// <summary>
        /// batchId and bIsEnd are captured with the table, so a retried chunk carries the same
        /// batch id and end flag.
        /// </summary>
        public int ImportRecipients(int? batchId, DataTable dtRecipients, RecipientImportSettings recipImportSettings, bool bIsEnd) => Invoke(c => c.ImportRecipients(batchId, dtRecipients, recipImportSettings, bIsEnd));
        public DataSet GetRecipientHistory(int recipientId, bool bIncludeCurrent) => Invoke(c => c.GetRecipientHistory(recipientId, bIncludeCurrent));
        public bool UpdateRecipientNotifications(DataSet dsNotifications) => Invoke(c => c.UpdateRecipientNotifications(dsNotifications));
        public DataSet GetRecipientNotifications(int profileID, String empID) => Invoke(c => c.GetRecipientNotifications(profileID, empID));
        public bool SendTestRecipientNotification(int profileID, RecipientNotification notification) => Invoke(c => c.SendTestRecipientNotification(profileID, notification));
        public DataSet GetReports(int profileID) => Invoke(c => c.GetReports(profileID));
        public bool RemoveReports(int reportID) => Invoke(c => c.RemoveReports(reportID));
        /// <summary>
        /// Returns an int where many update calls here return bool; the value comes from whichever
        /// attempt succeeded.
        /// </summary>
        public int UpdateReports(DataSet ds) => Invoke(c => c.UpdateReports(ds));
        /// <summary>
        /// Returns the same definition type that ReportParameterInputDialog takes through
        /// ReportParameterDefinitions.
        /// </summary>
        public ReportParameterFieldDefinition[] GetReportParameters(int reportId, IntraStandardReportParameters standardParameters) => Invoke(c => c.GetReportParameters(reportId, standardParameters));
        /// <summary>
        /// exportFormatType is the ReportExportFormatType the export dialogs offer;
        /// GenerateReportV2 passes all its inputs in one GenerateReportParameters object instead.
        /// </summary>
        public ReportFile GenerateReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType) => Invoke(c => c.GenerateReport(reportId, standardParameters, reportParameterValues, exportFormatType));
        public ReportFile GenerateReportV2(GenerateReportParameters reportParameters) => Invoke(c => c.GenerateReportV2(reportParameters));
        /// <summary>
        /// A lambda cannot capture a ref parameter, so this member repeats Invoke's steps by hand.
        /// It tests the handler's answer first and rethrows when it is false.
        /// </summary>
        public ReportFile[] GetReportFiles(int reportId, ref IntraStandardReportParameters standardParameters)
        {
            try
            {
                return Channel.GetReportFiles(reportId, ref standardParameters);
            }
            catch (Exception ex)
            {
                if (!ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    throw;
                // The retry receives the same ref variable, so whatever the retried call writes
                // back is what the caller sees.
                return _owner.ManagementClient.GetReportFiles(reportId, ref standardParameters);
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// The @ prefix lets the C# keyword readonly serve as the parameter name.
        /// </summary>
        public DataSet RunReportQuery(string authKey, string query, bool @readonly) => Invoke(c => c.RunReportQuery(authKey, query, @readonly));
        public bool UpdateSecurityControl(DataSet ds) => Invoke(c => c.UpdateSecurityControl(ds));
        public DataSet GetSecurityControl(int profileID) => Invoke(c => c.GetSecurityControl(profileID));
        public PasswordChangeAdditionalData GetPasswordRequirements() => Invoke(c => c.GetPasswordRequirements());
        public bool UpdateStatus(DataSet ds) => Invoke(c => c.UpdateStatus(ds));
        public DataSet GetStatuses(int profileID) => Invoke(c => c.GetStatuses(profileID));
        public IntraSystemUser[] GetSystemUsers() => Invoke(c => c.GetSystemUsers());
        public bool UpdateSystemUsers(IntraSystemUser[] updatedSystemUsers) => Invoke(c => c.UpdateSystemUsers(updatedSystemUsers));
        public DataSet GetWebConfig(int profileID) => Invoke(c => c.GetWebConfig(profileID));
        public bool UpdateWebConfig(DataSet dt) => Invoke(c => c.UpdateWebConfig(dt));
        public DataSet GetMobileLabels(int profileId) => Invoke(c => c.GetMobileLabels(profileId));
        public bool UpdateMobileLabels(DataSet dsMobileLabels) => Invoke(c => c.UpdateMobileLabels(dsMobileLabels));
        public DateTime? GetEarliestAssetDate(int profileId) => Invoke(c => c.GetEarliestAssetDate(profileId));
        /// <summary>
        /// The same three calendar operations that the legacy web client's BusinessCalendarRequests
        /// posts to lapi/mc, called here over WCF.
        /// </summary>
        public DataSet GetBusinessCalendar(int profileId, int year) => Invoke(c => c.GetBusinessCalendar(profileId, year));
        public bool BuildBusinessCalendar(int profileID, CalendarBuilderHolidayParameters holidayParams, CalendarBuilderBusinessDayParameters businessDayParams) => Invoke(c => c.BuildBusinessCalendar(profileID, holidayParams, businessDayParams));
        public bool UpdateBusinessCalendar(int profileId, DataSet dsHolidayCalendar) => Invoke(c => c.UpdateBusinessCalendar(profileId, dsHolidayCalendar));
        public DataSet GetQueryColumnNames(int profileId, string query) => Invoke(c => c.GetQueryColumnNames(profileId, query));
        public DataSet GetBasicTaskInfo(int profileId) => Invoke(c => c.GetBasicTaskInfo(profileId));
        public Task GetTask(int profileId, int taskId) => Invoke(c => c.GetTask(profileId, taskId));
        public bool UpdateTasks(int profileId, DataObjectWrapper<Task>[] updateEntries) => Invoke(c => c.UpdateTasks(profileId, updateEntries));
        /// <summary>
        /// An out parameter cannot be captured either. On the failure path, the retried call
        /// assigns instanceId; when the handler declines, the rethrow leaves it unassigned, which
        /// C# allows for a method that throws.
        /// </summary>
        public bool RunTask(int profileId, int taskId, out string instanceId)
        {
            try
            {
                return Channel.RunTask(profileId, taskId, out instanceId);
            }
            catch (Exception ex)
            {
                if (!ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    throw;
                return _owner.ManagementClient.RunTask(profileId, taskId, out instanceId);
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// totalNumItems is an out value, so it comes only from whichever attempt succeeds, the
        /// first call or the retry.
        /// </summary>
        public DataSet GetTaskLogs(int taskId, int startIndex, int endIndex, out int totalNumItems)
        {
            try
            {
                return Channel.GetTaskLogs(taskId, startIndex, endIndex, out totalNumItems);
            }
            catch (Exception ex)
            {
                if (!ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    throw;
                return _owner.ManagementClient.GetTaskLogs(taskId, startIndex, endIndex, out totalNumItems);
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetTaskLogDetails(string instanceID, int logsAfterID) => Invoke(c => c.GetTaskLogDetails(instanceID, logsAfterID));
        /// <summary>
        /// Values in the returned dictionary may be null, as DateTimeOffset? allows.
        /// </summary>
        public Dictionary<string, DateTimeOffset?> GetScheduledJobRuntimes() => Invoke(c => c.GetScheduledJobRuntimes());
        public GetJobLogReturnData GetKioskPrintJobLogs(GetJobLogParameters parameters) => Invoke(c => c.GetKioskPrintJobLogs(parameters));
        public GetPrintQueueReturnData GetKioskPrintQueue(GetPrintQueueParameters parameters) => Invoke(c => c.GetKioskPrintQueue(parameters));
        public void UpdateKioskPrintQueueStatus(UpdatePrintQueueStatusParams parameters) => Invoke(c => c.UpdateKioskPrintQueueStatus(parameters));
        public DataSet GetServiceAccounts(int profileId) => Invoke(c => c.GetServiceAccounts(profileId));
        /// <summary>
        /// UpdateServiceAccounts saves a DataSet and returns nothing, while UpdateServiceAccount
        /// sends one ServiceAccountBase and returns an int.
        /// </summary>
        public void UpdateServiceAccounts(DataSet dsServiceAccounts) => Invoke(c => c.UpdateServiceAccounts(dsServiceAccounts));
        public int UpdateServiceAccount(int profileId, ServiceAccountBase serviceAccount) => Invoke(c => c.UpdateServiceAccount(profileId, serviceAccount));
        /// <summary>
        /// testData is typed object and forwarded as given, like paramValue in GetIntraListValues.
        /// </summary>
        public bool TestServiceAccount(ServiceAccountBase account, object testData) => Invoke(c => c.TestServiceAccount(account, testData));
        public DataSet GetBarcodeWhitelist(int profileId) => Invoke(c => c.GetBarcodeWhitelist(profileId));
        public void UpdateBarcodeWhitelist(DataSet ds) => Invoke(c => c.UpdateBarcodeWhitelist(ds));
        public void LoadDefaultBarcodeWhitelist(int profileId) => Invoke(c => c.LoadDefaultBarcodeWhitelist(profileId));
        public ClientDeviceDetails GetClientDetails(string clientName) => Invoke(c => c.GetClientDetails(clientName));
        public DataSet GetAssetScanCountStats(AssetCountParameters parameters) => Invoke(c => c.GetAssetScanCountStats(parameters));
        /// <summary>
        /// appType is a non-nullable ZenneRixClientType here, while GetApplicationErrors accepts a
        /// null one.
        /// </summary>
        public DataSet GetAppInstances(string clientName, ZenneRixClientType appType) => Invoke(c => c.GetAppInstances(clientName, appType));
        /// <summary>
        /// totalNumRecords is ref, so the caller's starting value is sent and the reply's value is
        /// written back. A retry sends the variable as it stands after the failed attempt.
        /// </summary>
        public DataSet GetMobileSyncHistory(string clientName, int startIndex, int maxNumRecords, ref int totalNumRecords)
        {
            try
            {
                return Channel.GetMobileSyncHistory(clientName, startIndex, maxNumRecords, ref totalNumRecords);
            }
            catch (Exception ex)
            {
                if (!ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    throw;
                return _owner.ManagementClient.GetMobileSyncHistory(clientName, startIndex, maxNumRecords, ref totalNumRecords);
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// Same hand-written pattern; clientType may be null and is forwarded as it is.
        /// </summary>
        public DataSet GetApplicationErrors(string clientName, ZenneRixClientType? clientType, int startIndex, int maxNumRecords, ref int totalNumRecords)
        {
            try
            {
                return Channel.GetApplicationErrors(clientName, clientType, startIndex, maxNumRecords, ref totalNumRecords);
            }
            catch (Exception ex)
            {
                if (!ZenneRixServiceClientExceptionHandler.HandleManagementException(_owner, ex))
                    throw;
                return _owner.ManagementClient.GetApplicationErrors(clientName, clientType, startIndex, maxNumRecords, ref totalNumRecords);
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// No result comes back; a failure the handler does not retry reaches the caller as the
        /// original exception.
        /// </summary>
        public void RevokeAppAuthentication(int appInstanceId) => Invoke(c => c.RevokeAppAuthentication(appInstanceId));
        public DataSet GetBadPasswords(int profileId) => Invoke(c => c.GetBadPasswords(profileId));
        public void UpdateBadPasswords(DataSet ds) => Invoke(c => c.UpdateBadPasswords(ds));
        public void ResetUserLockout(int profileId, int userId) => Invoke(c => c.ResetUserLockout(profileId, userId));
        /// <summary>
        /// memberOfGroups goes with the user in one call, and the int result is the service's
        /// reply.
        /// </summary>
        public int AddGroupUser(GroupUserRecord user, int[] memberOfGroups) => Invoke(c => c.AddGroupUser(user, memberOfGroups));
        /// <summary>
        /// CancelQueryResults accepts the same queryId string, and a retried GetQueryResults reuses
        /// that id.
        /// </summary>
        public QueryResults GetQueryResults(string query, int maxRecords, Dictionary<string,object> inputParameters, string queryId) => Invoke(c => c.GetQueryResults(query, maxRecords, inputParameters, queryId));
        public bool CancelQueryResults(string queryId) => Invoke(c => c.CancelQueryResults(queryId));
        public DataSet GetConfigurationSets(int profileId) => Invoke(c => c.GetConfigurationSets(profileId));
        public void UpdateConfigurationSets(DataSet dsConfigurationSets) => Invoke(c => c.UpdateConfigurationSets(dsConfigurationSets));
        /// <summary>
        /// This dictionary maps names to object values, while GetCustomRepientView takes string
        /// values.
        /// </summary>
        public DataSet GetMobileDeliveryDataPreview(DeliveryConfigurationSet properties, Dictionary<string, object> queryParameters) => Invoke(c => c.GetMobileDeliveryDataPreview(properties, queryParameters));
        public DataSet GetCustomRepientView(CustomRecipientViewConfiguration properties, Dictionary<string, string> queryParameters) => Invoke(c => c.GetCustomRepientView(properties, queryParameters));
        public void CopyClientConfiguration(int destClientId, int srcClientId) => Invoke(c => c.CopyClientConfiguration(destClientId, srcClientId));
        /// <summary>
        /// Both id arrays go in one call and are resent unchanged on a retry.
        /// </summary>
        public void CopyClientProcess(int[] clientProcessIdsToCopy, int[] dstClientIds) => Invoke(c => c.CopyClientProcess(clientProcessIdsToCopy, dstClientIds));
        /// <summary>
        /// Both filters may be null and are forwarded unchanged.
        /// </summary>
        public DataSet GetClientProcessAutomationExecutionCount(int? clientProcessId, DateTime? afterDate) => Invoke(c => c.GetClientProcessAutomationExecutionCount(clientProcessId, afterDate));
        public DataSet GetClientProcessAutomationLogs(int ruleId, int pageNumber, int count, bool outputOnlyLogs) => Invoke(c => c.GetClientProcessAutomationLogs(ruleId, pageNumber, count, outputOnlyLogs));
        public DataSet GetClientProcessAutomationLogDetails(string executionId) => Invoke(c => c.GetClientProcessAutomationLogDetails(executionId));
        public DataSet GetClientProcessAutomationRuleVersion(int ruleId, int version) => Invoke(c => c.GetClientProcessAutomationRuleVersion(ruleId, version));
        public DataSet GetConfigurationSetVersion(int configSetId, int version) => Invoke(c => c.GetConfigurationSetVersion(configSetId, version));
        public void UpdateSweepReferences(DataSet ds) => Invoke(c => c.UpdateSweepReferences(ds));
        public DataSet GetSweepReferences(int profileId) => Invoke(c => c.GetSweepReferences(profileId));
        /// <summary>
        /// The file's bytes travel inside the call, so a retry uploads them again; the string
        /// result is passed back as the service gives it.
        /// </summary>
        public string ImportSweepReferences(int profileId, string filename, byte[] file) => Invoke(c => c.ImportSweepReferences(profileId, filename, file));
        /// <summary>
        /// Returns the export as raw bytes; exportType is forwarded as a plain string.
        /// </summary>
        public byte[] ExportSweepReferences(int profileId, string exportType) => Invoke(c => c.ExportSweepReferences(profileId, exportType));
    }
}
