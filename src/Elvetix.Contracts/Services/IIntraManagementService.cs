/*
 * Declares the WCF service contract for the intra management endpoint: one interface that a client
 * proxy calls and a server class implements. Most operations come in pairs. A Get method returns a
 * DataSet for a profile ID, and a matching Update method takes the edited DataSet back. The column
 * layout of each DataSet is therefore agreed between client and server and is not checked by this
 * contract. FaultContract attributes let specific exception types reach callers as typed faults.
 * ServiceKnownType attributes register the concrete types that may travel where a base-class or
 * object parameter is declared.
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

namespace Elvetix.Contracts.Services
{
    /// <summary>
    /// The contract namespace is part of every message and of the generated metadata, so changing
    /// it breaks clients built against the current value.
    /// </summary>
    [ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
    public interface IIntraManagementService
    {
        /// <summary>
        /// The three fault contracts let authentication, authorization and license failures arrive
        /// at the client as FaultException of those types. Without them, the client receives a
        /// generic fault it cannot tell apart.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        [FaultContract(typeof(ZenneRixLicenseException))]
        ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo);

        /// <summary>
        /// The signature names no user and no old password, so the arguments do not choose which
        /// account is changed. Rejection can come back as a false result or as a typed
        /// ChangePasswordException fault.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        [FaultContract(typeof(ZenneRixLicenseException))]
        [FaultContract(typeof(ChangePasswordException))]
        bool ChangePassword(string newPassword);

        /// <summary>
        /// Callers must handle two failure paths: the returned ChangePasswordErrorReason value and
        /// a ChangePasswordException fault.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ChangePasswordException))]
        ChangePasswordErrorReason ResetPassword(int profileId, string username, string newPassword);

        /// <summary>
        /// Returns the carrier table for one profile; UpdateCarriers takes a DataSet of the same
        /// shape back.
        /// </summary>
        [OperationContract]
        DataSet GetCarriers(int profileID);

        [OperationContract]
        bool UpdateCarriers(DataSet ds);

        /// <summary>
        /// Returns nothing, so a client that needs the resulting relationships must call
        /// GetCarriers again afterwards.
        /// </summary>
        [OperationContract]
        void LoadDefaultCarrierServiceRelationships(int profileID);

        /// <summary>
        /// Only this client operation declares the license fault, so a license refusal on add
        /// reaches the caller as a typed fault.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ZenneRixLicenseException))]
        int AddClient(AddClientArgs addClientArgs);

        [OperationContract]
        bool UpdateClients(DataSet dsClientList);

        [OperationContract]
        bool UpdateClientConfig(DataSet dsClientConfig);

        [OperationContract]
        DataSet GetClients(int profileID);

        [OperationContract]
        DataSet GetClientConfig(int profileID);

        [OperationContract]
        DataSet GetClientGlobalConfig();

        [OperationContract]
        void UpdateClientGlobalConfig(DataSet ds);

        [OperationContract]
        DataSet GetDefaultDesktopClientConfig(int profileID);

        /// <summary>
        /// clientType is a plain int here, whereas other operations take the ZenneRixClientType
        /// enum, so callers must pass the numeric value themselves.
        /// </summary>
        [OperationContract]
        UnauthorizedClient[] GetUnauthorizedClients(int profileID, int clientType);


        /// <summary>
        /// Takes a batch of license states in one call instead of one client at a time.
        /// </summary>
        [OperationContract]
        void EnableClientLicense(AppLicenseState[] licenseStates);

        [OperationContract]
        DataSet GetClientProcessConfig(int profileId);

        [OperationContract]
        void UpdateClientProcessConfig(DataSet dsClientProcessConfig);

        [OperationContract]
        DataSet GetClientProcessAutomationRules(int profileId);

        [OperationContract]
        void UpdateClientProcessAutomationRules(DataSet dsAutomationRules);

        /// <summary>
        /// All three filters are nullable, so a caller can send no date bounds and no record cap;
        /// WCF carries the nulls across the wire.
        /// </summary>
        [OperationContract]
        DataSet GetEmailQueue(int profileID, DateTime? fromDate, DateTime? toDate, int? maxNumRecords);

        [OperationContract]
        DataSet GetEmailsToProcess(int profileID);

        /// <summary>
        /// Email operations take arrays of IDs, so a whole selection is handled in one round trip.
        /// </summary>
        [OperationContract]
        void ProcessInProcessEmails(int profileID, int[] inProcessEmailIds);

        [OperationContract]
        int SendEmails(int profileID, int[] emailIds);

        [OperationContract]
        void DeleteEmailsFromOutbox(int profileID, int[] emailIds);

        [OperationContract]
        int GenerateEmails();

        /// <summary>
        /// The flag chooses the purge scope: when true, only emails already sent are targeted.
        /// </summary>
        [OperationContract]
        bool PurgeEmailQueue(int profileID, bool bPurgeOnlySentEmails);

        [OperationContract]
        bool PurgeEmailsToProcess(int profileID);

        /// <summary>
        /// Performs the MX lookup on the server, so results reflect the server's DNS view rather
        /// than the client machine's.
        /// </summary>
        [OperationContract]
        string[] LookupDnsMxRecords(string domain);

        [OperationContract]
        EmailLogRecord[] GetEmailLogRecords(int profileID, int max);

        /// <summary>
        /// Returns the log file as raw bytes. Its log ID is a string, unlike the int IDs used
        /// elsewhere, and matches the IDs returned by GetEmailLogRecords.
        /// </summary>
        [OperationContract]
        byte[] GetEmailLogFile(int profileId, string emailLogID);

        [OperationContract]
        DataSet GetGroups(int profileID);

        [OperationContract]
        bool DoesGroupExist(string groupName, int profileID);

        /// <summary>
        /// Groups, their members and their access rights travel in one call, so the server receives
        /// all three related changes together.
        /// </summary>
        [OperationContract]
        bool UpdateGroups(DataSet dsGroups, DataSet dsGroupMembers, DataSet dsGroupAccess);

        [OperationContract]
        DataSet GetGroupMembers(int profileID);

        [OperationContract]
        bool DoesUserExist(string userName, int profileID);

        /// <summary>
        /// Users and group membership are sent together, as with UpdateGroups, so membership rows
        /// can refer to users in the same call.
        /// </summary>
        [OperationContract]
        bool UpdateGroupUsers(DataSet dsGroupUsers, DataSet dsGroupMembers);

        [OperationContract]
        DataSet GetUsers(int profileID);

        [OperationContract]
        DataSet GetGroupsAccess(int profileID);

        [OperationContract]
        DataSet GetProfileList();

        [OperationContract]
        bool UpdateProfileList(DataSet ds);

        /// <summary>
        /// Returns data the client needs before building the CreateNewProfileSettings passed to
        /// CreateNewProfile.
        /// </summary>
        [OperationContract]
        BeforeAddNewProfileData GetCreateNewProfileInfo();

        [OperationContract]
        int CreateNewProfile(CreateNewProfileSettings newProfileSettings);

        /// <summary>
        /// bSaveData is passed to the server together with the profile to delete.
        /// </summary>
        [OperationContract]
        bool DeleteProfile(int profileID, bool bSaveData);

        [OperationContract]
        DataSet GetProfileConfig(int profileID);

        [OperationContract]
        bool UpdateProfileConfig(DataSet ds);

        /// <summary>
        /// Item variables are updated together with the value lists and list values they may
        /// reference.
        /// </summary>
        [OperationContract]
        bool UpdateItemVars(DataSet dsItemVars, DataSet dsValueLists, DataSet dsValueListValues);

        [OperationContract]
        bool UpdateValueLists(DataSet dsValueLists, DataSet dsValueListValues);

        [OperationContract]
        DataSet GetValueListNames(int profileID);

        [OperationContract]
        DataSet GetValueListValues(int profileID, int valueListId);

        /// <summary>
        /// History variable names and their values travel as two DataSets in one call.
        /// </summary>
        [OperationContract]
        bool UpdateHistoryVars(DataSet dsHistoryVarNames, DataSet dsHistoryVarValues);

        [OperationContract]
        bool UpdateRecipVars(DataSet ds);

        [OperationContract]
        bool UpdatePickUpVars(DataSet dsPickupVars, DataSet dsPickupVarValues);

        [OperationContract]
        DataSet GetItemVars(int profileID);

        [OperationContract]
        DataSet GetHistoryVars(int profileID);

        [OperationContract]
        DataSet GetHistoryVarValues(int profileID);

        [OperationContract]
        DataSet GetItemVarValues(int profileID);

        [OperationContract]
        DataSet GetRecipVars(int profileID);

        [OperationContract]
        DataSet GetPickUpVars(int profileID);

        [OperationContract]
        DataSet GetPickUpVarValues(int profileID);

        [OperationContract]
        DataSet GetAllFlags(int profileID);

        [OperationContract]
        bool UpdateFlags(DataSet ds);

        [OperationContract]
        DataSet GetLabels(int profileID);

        [OperationContract]
        bool UpdateLabels(DataSet ds);

        [OperationContract]
        void UpdateScreenLayouts(DataSet dsScreenLayouts);

        [OperationContract]
        DataSet GetScreenLayouts(int profileId);

        /// <summary>
        /// The nullable layoutId lets one operation cover both adding and updating a layout; the
        /// int result is returned to the caller.
        /// </summary>
        [OperationContract]
        int AddUpdateScreenLayout(int profileId, int? layoutId, ScreenLayoutRecord screenLayoutInfo);

        /// <summary>
        /// Begin and End split the license update into two calls. The string returned here is
        /// produced before the signed license is submitted through EndLicenseUpdateAndApply.
        /// </summary>
        [OperationContract]
        string BeginLicenseUpdate();

        [OperationContract]
        bool EndLicenseUpdateAndApply(string signature, string license);

        [OperationContract]
        bool IsAppLicensed();

        [OperationContract]
        ZenneRixLicenseInformation RetrieveLicenseInformation();

        [OperationContract]
        ZenneRixServerInformation GetServerInformation();

        [OperationContract]
        DataSet GetGlobalConfig();

        [OperationContract]
        bool UpdateGlobalConfig(DataSet ds);

        /// <summary>
        /// The same collection type serves as the request, naming the images wanted, and as the
        /// reply.
        /// </summary>
        [OperationContract]
        IntraImageDataCollection GetImageData(int profileId, IntraImageDataCollection imagesToReturn);

        /// <summary>
        /// paramValue is declared as object, so the serializer accepts string[] and object[] there
        /// only because they are registered as known types. Any other non-primitive type sent in
        /// that parameter needs its own registration.
        /// </summary>
        [OperationContract]
        [ServiceKnownType(typeof(string[]))]
        [ServiceKnownType(typeof(object[]))]
        IntraValueListItem[] GetIntraListValues(int profileId, IntraValueListType listType, object paramValue);

        [OperationContract]
        DataSet GetAdvancedRelationshipsDesktop(int profileID);

        [OperationContract]
        bool UpdateAdvancedRelationshipsDesktop(DataSet dsAdvRelsDesktop);

        [OperationContract]
        DataSet GetAdvancedRelationshipsMobile(int profileID);

        [OperationContract]
        bool UpdateAdvancedRelationshipsMobile(DataSet dsAdvRelsMobile);

        [OperationContract]
        bool UpdateRecipientsAndLocations(DataSet ds);

        /// <summary>
        /// Adding a recipient can also create a login user and group assignments. Duplicate
        /// recipient, duplicate user and password-rule failures each come back as distinct typed
        /// faults.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(DuplicateRecipientException))]
        [FaultContract(typeof(DuplicateUserException))]
        [FaultContract(typeof(PasswordRequirementsNotMetException))]
        AddNewRecipientReturn AddRecipient(int profileID, RecipientRecord recipient, GroupUserRecord newUser, int[] assignedGroups);

        [OperationContract]
        DataSet GetRecipientsAndLocations(int profileID);

        [OperationContract]
        DataSet GetFilteredRecipients(int profileId, RecipientFilterClause[] recipientFilter);

        /// <summary>
        /// A nullable batchId and a bIsEnd flag let a large recipient table be sent over several
        /// calls. The returned int can be passed back as batchId on the next call.
        /// </summary>
        [OperationContract]
        int ImportRecipients(int? batchId, DataTable dtRecipients, RecipientImportSettings recipImportSettings, bool bIsEnd);

        [OperationContract]
        DataSet GetRecipientHistory(int recipientId, bool bIncludeCurrent);

        [OperationContract]
        bool UpdateRecipientNotifications(DataSet dsNotifications);

        [OperationContract]
        DataSet GetRecipientNotifications(int profileID, String empID);

        /// <summary>
        /// Sending can fail inside the configured service account, which is reported as a
        /// ServiceAccountTestException fault.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServiceAccountTestException))]
        bool SendTestRecipientNotification(int profileID, RecipientNotification notification);

        [OperationContract]
        DataSet GetReports(int profileID);

        [OperationContract]
        bool RemoveReports(int reportID);

        [OperationContract]
        int UpdateReports(DataSet ds);

        [OperationContract]
        ReportParameterFieldDefinition[] GetReportParameters(int reportId, IntraStandardReportParameters standardParameters);

        /// <summary>
        /// Takes report inputs as separate arguments; GenerateReportV2 receives them wrapped in a
        /// single GenerateReportParameters object.
        /// </summary>
        [OperationContract]
        ReportFile GenerateReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType);

        [OperationContract]
        ReportFile GenerateReportV2(GenerateReportParameters reportParameters);

        /// <summary>
        /// standardParameters is passed by ref. WCF sends its value to the server and returns the
        /// server's copy in the reply, so the caller's variable may change after the call.
        /// </summary>
        [OperationContract]
        ReportFile[] GetReportFiles(int reportId, ref IntraStandardReportParameters standardParameters);

        /// <summary>
        /// Takes a raw query string with an authKey, unlike the other operations. The @ prefix lets
        /// the C# keyword readonly be used as a parameter name.
        /// </summary>
        [OperationContract]
        DataSet RunReportQuery(string authKey, string query, bool @readonly);

        [OperationContract]
        bool UpdateSecurityControl(DataSet ds);

        [OperationContract]
        DataSet GetSecurityControl(int profileID);

        [OperationContract]
        PasswordChangeAdditionalData GetPasswordRequirements();

        [OperationContract]
        bool UpdateStatus(DataSet ds);

        [OperationContract]
        DataSet GetStatuses(int profileID);

		/// <summary>
		/// System users are exchanged as a typed array instead of a DataSet, and UpdateSystemUsers
		/// takes the same type back.
		/// </summary>
		[OperationContract]
		IntraSystemUser[] GetSystemUsers();

        [OperationContract]
        bool UpdateSystemUsers(IntraSystemUser[] updatedSystemUsers);

		[OperationContract]
        DataSet GetWebConfig(int profileID);

        [OperationContract]
        bool UpdateWebConfig(DataSet dt);

        [OperationContract]
        DataSet GetMobileLabels(int profileId);

        [OperationContract]
        bool UpdateMobileLabels(DataSet dsMobileLabels);

        [OperationContract]
        DateTime? GetEarliestAssetDate(int profileId);

        [OperationContract]
        DataSet GetBusinessCalendar(int profileId, int year);

        /// <summary>
        /// Holiday rules and business-day rules are passed separately; the calendar built from them
        /// is read back per year through GetBusinessCalendar.
        /// </summary>
        [OperationContract]
        bool BuildBusinessCalendar(int profileID, CalendarBuilderHolidayParameters holidayParams, CalendarBuilderBusinessDayParameters businessDayParams);

        [OperationContract]
        bool UpdateBusinessCalendar(int profileId, DataSet dsHolidayCalendar);

        /// <summary>
        /// Returns the column names for a query string without running a full query fetch.
        /// </summary>
        [OperationContract]
        DataSet GetQueryColumnNames(int profileId, string query);

        [OperationContract]
        DataSet GetBasicTaskInfo(int profileId);

        /// <summary>
        /// Task resolves to the type from the imported Core.Tasks namespace. System.Threading.Tasks
        /// is not imported here, and adding that using would make the name ambiguous.
        /// </summary>
        [OperationContract]
        Task GetTask(int profileId, int taskId);

        /// <summary>
        /// Each entry wraps a Task, so one call can carry several task changes for the profile.
        /// </summary>
        [OperationContract]
        bool UpdateTasks(int profileId, DataObjectWrapper<Task>[] updateEntries);

        /// <summary>
        /// instanceId is an out parameter returned in the reply. It is the value GetTaskLogDetails
        /// takes to read that run's log.
        /// </summary>
        [OperationContract]
        bool RunTask(int profileId, int taskId, out string instanceId);

        /// <summary>
        /// startIndex and endIndex select a page of logs, and totalNumItems is returned so the
        /// client can size its pager.
        /// </summary>
        [OperationContract]
        DataSet GetTaskLogs(int taskId, int startIndex, int endIndex, out int totalNumItems);

        /// <summary>
        /// logsAfterID lets a client poll for only the log entries after the last ID it already
        /// holds.
        /// </summary>
        [OperationContract]
        DataSet GetTaskLogDetails(string instanceID, int logsAfterID);

        /// <summary>
        /// Values are nullable, so a job can be listed with no runtime.
        /// </summary>
        [OperationContract]
        Dictionary<string, DateTimeOffset?> GetScheduledJobRuntimes();

        /// <summary>
        /// The kiosk print operations declare authentication and authorization faults, so those
        /// failures reach the caller typed.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        GetJobLogReturnData GetKioskPrintJobLogs(GetJobLogParameters parameters);

        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        GetPrintQueueReturnData GetKioskPrintQueue(GetPrintQueueParameters parameters);

        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        void UpdateKioskPrintQueueStatus(UpdatePrintQueueStatusParams parameters);

        [OperationContract]
        DataSet GetServiceAccounts(int profileId);

        [OperationContract]
        void UpdateServiceAccounts(DataSet dsServiceAccounts);

        /// <summary>
        /// ServiceAccountBase is abstract in use here: only the subclasses listed as known types
        /// can be sent, and any other subclass fails serialization.
        /// </summary>
        [OperationContract]
        [ServiceKnownType(typeof(TwilioSmsServiceAccount))]
        [ServiceKnownType(typeof(EmailAccount))]
        int UpdateServiceAccount(int profileId, ServiceAccountBase serviceAccount);

        /// <summary>
        /// Both account and testData are declared as base or object types, so every concrete
        /// account and test-data class a client may send must be listed. A new account type needs a
        /// line here before it can be tested.
        /// </summary>
        [OperationContract]
        [ServiceKnownType(typeof(TwilioSmsServiceAccount))]
        [ServiceKnownType(typeof(EmailAccount))]
        [ServiceKnownType(typeof(TzLockerApiAccount))]
        [ServiceKnownType(typeof(NeopostLockerApiAccount))]
        [ServiceKnownType(typeof(PbIntelligentLockersApiAccount))]
        [ServiceKnownType(typeof(ParcelPendingLockerApiAccount))]
        [ServiceKnownType(typeof(ParcelPendingCarrierRetailLockerApiAccount))]
        [ServiceKnownType(typeof(SmiotaLockerApiAccount))]
        [ServiceKnownType(typeof(MyPupLockerApiAccount))]
        [ServiceKnownType(typeof(VarioCubeLockerApiAccount))]
        [ServiceKnownType(typeof(BlackBoardTransactServiceAccount))]
        [ServiceKnownType(typeof(TestSmsData))]
        [ServiceKnownType(typeof(TestEmailData))]
        [FaultContract(typeof(ServiceAccountTestException))]
        bool TestServiceAccount(ServiceAccountBase account, object testData);

        [OperationContract]
        DataSet GetBarcodeWhitelist(int profileId);

        [OperationContract]
        void UpdateBarcodeWhitelist(DataSet ds);

        [OperationContract]
        void LoadDefaultBarcodeWhitelist(int profileId);

        [OperationContract]
        ClientDeviceDetails GetClientDetails(string clientName);

        [OperationContract]
        DataSet GetAssetScanCountStats(AssetCountParameters parameters);

        [OperationContract]
        DataSet GetAppInstances(string clientName, ZenneRixClientType appType);

        /// <summary>
        /// totalNumRecords is passed by ref and returned with the page, giving the full count
        /// alongside the window chosen by startIndex and maxNumRecords.
        /// </summary>
        [OperationContract]
        DataSet GetMobileSyncHistory(string clientName, int startIndex, int maxNumRecords, ref int totalNumRecords);

        /// <summary>
        /// clientType is nullable, so the filter on client type can be left empty; paging works as
        /// in GetMobileSyncHistory.
        /// </summary>
        [OperationContract]
        DataSet GetApplicationErrors(string clientName, ZenneRixClientType? clientType, int startIndex, int maxNumRecords, ref int totalNumRecords);

        [OperationContract]
        void RevokeAppAuthentication(int appInstanceId);

        [OperationContract]
        DataSet GetBadPasswords(int profileId);

        [OperationContract]
        void UpdateBadPasswords(DataSet ds);

        [OperationContract]
        void ResetUserLockout(int profileId, int userId);

        [OperationContract]
        int AddGroupUser(GroupUserRecord user, int[] memberOfGroups);

        /// <summary>
        /// queryId names the running query, so CancelQueryResults can later target it with the same
        /// string.
        /// </summary>
        [OperationContract]
        QueryResults GetQueryResults(string query, int maxRecords, Dictionary<string,object> inputParameters, string queryId);

        [OperationContract]
        bool CancelQueryResults(string queryId);

        [OperationContract]
        DataSet GetConfigurationSets(int profileId);

        [OperationContract]
        void UpdateConfigurationSets(DataSet dsConfigurationSets);

        /// <summary>
        /// string[] is registered because queryParameters holds object values, and an array there
        /// would otherwise be rejected. Configuration problems come back as a
        /// MobileDeliveryConfigurationException fault.
        /// </summary>
        [OperationContract]
        [ServiceKnownType(typeof(string[]))]
        [FaultContract(typeof(MobileDeliveryConfigurationException))]
        DataSet GetMobileDeliveryDataPreview(DeliveryConfigurationSet properties, Dictionary<string, object> queryParameters);

        /// <summary>
        /// The parameters are string-to-string, so no known types are needed, unlike
        /// GetMobileDeliveryDataPreview.
        /// </summary>
        [OperationContract]
        DataSet GetCustomRepientView(CustomRecipientViewConfiguration properties, Dictionary<string, string> queryParameters);

        /// <summary>
        /// The destination ID comes first and the source second, so swapping the arguments copies
        /// in the wrong direction.
        /// </summary>
        [OperationContract]
        void CopyClientConfiguration(int destClientId, int srcClientId);

        /// <summary>
        /// Every listed process ID is paired with every destination client ID in one call.
        /// </summary>
        [OperationContract]
        void CopyClientProcess(int[] clientProcessIdsToCopy, int[] dstClientIds);

        /// <summary>
        /// Both filters are nullable, so either one can be left out.
        /// </summary>
        [OperationContract]
        DataSet GetClientProcessAutomationExecutionCount(int? clientProcessId, DateTime? afterDate);

        /// <summary>
        /// pageNumber and count select a page, and outputOnlyLogs is passed along as a filter flag.
        /// </summary>
        [OperationContract]
        DataSet GetClientProcessAutomationLogs(int ruleId, int pageNumber, int count, bool outputOnlyLogs);

        [OperationContract]
        DataSet GetClientProcessAutomationLogDetails(string executionId);

        /// <summary>
        /// The rule ID and version number together identify one stored version of a rule.
        /// </summary>
        [OperationContract]
        DataSet GetClientProcessAutomationRuleVersion(int ruleId, int version);

        [OperationContract]
        DataSet GetConfigurationSetVersion(int configSetId, int version);

        [OperationContract]
        void UpdateSweepReferences(DataSet ds);

        [OperationContract]
        DataSet GetSweepReferences(int profileId);

        /// <summary>
        /// The file travels as a byte array, with its name sent alongside it; a string result is
        /// returned.
        /// </summary>
        [OperationContract]
        string ImportSweepReferences(int profileId, string filename, byte[] file);

        /// <summary>
        /// exportType is a free string rather than an enum, so the values the server accepts are
        /// not visible in this contract.
        /// </summary>
        [OperationContract]
        byte[] ExportSweepReferences(int profileId, string exportType);
    }
}
