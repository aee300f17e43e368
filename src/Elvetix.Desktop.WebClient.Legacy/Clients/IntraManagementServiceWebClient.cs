/*
 * Implements the management service contract as an HTTP client. Each public member takes its
 * arguments and passes them, together with the Client inherited from the base class, to a static
 * request helper for its area, such as users, licenses, profiles, email, reports, tasks or
 * recipients. It then returns what that helper gives back. The class keeps no state of its own
 * beyond that shared Client. Two members handle failures themselves: AuthenticateUser turns a 401
 * response into IntraAuthenticationException through ThrowIntraAuthenticationException, and
 * TestServiceAccount rewraps protocol errors. Everywhere else a WebException reaches the caller as
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Clients;
using Elvetix.Contracts.Data.Email;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Data.License;
using Elvetix.Contracts.Data.Profile;
using Elvetix.Contracts.Data.Query;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Stats;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Services;
using Elvetix.Core;
using Elvetix.Core.ConfigurationSets.DesktopCustomRecipientView;
using Elvetix.Core.ConfigurationSets.MobileDelivery;
using Elvetix.Core.ServiceAccounts;
using Elvetix.Core.Tasks;
using Elvetix.Core.Users;
using Elvetix.Desktop.WebClient.Legacy.Requests.Management;
using Elvetix.Contracts.Data.Calendar;
using Elvetix.Contracts.Data.Notifications;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    /// <summary>
    /// The regions below are named after narrower service interfaces, but they are labels only:
    /// every public member lives on this one class, and the helper class a member uses does not
    /// always match its region.
    /// </summary>
    public class IntraManagementServiceWebClient: IntraWebClientBase, IIntraManagementService
    {
        /// <summary>
        /// Returns the principal produced by ManagementClientRequests. A WebException is first
        /// handed to ThrowIntraAuthenticationException, which throws a typed exception for a 401
        /// with a JSON body. When that helper returns without throwing, the bare throw rethrows the
        /// original WebException with its stack trace kept.
        /// </summary>
        public ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo)
        {
            try
            {
                return ManagementClientRequests.AuthenticateUser(Client, clientInfo);
            }
            catch (WebException webEx)
            {
                // Must come before the rethrow. For a 401 this call never returns, so the throw
                // statement after it is reached only for other failures, such as a 500 status or a
                // connection error with no response at all.
                ThrowIntraAuthenticationException(webEx);
                throw;
            }
        }

        /// <summary>
        /// Reads the JSON body of an HTTP 401 WebException for Message, Code and
        /// PasswordRequirements, and throws IntraAuthenticationException built from them. It throws
        /// nothing and simply returns when there is no HttpWebResponse or the status is not 401, so
        /// every caller has to rethrow afterwards. Any failure while parsing surfaces as a plain
        /// Exception with the parse error's message and webEx as inner exception.
        /// </summary>
        internal static void ThrowIntraAuthenticationException(WebException webEx)
        {
            try
            {
                // Response is null when no reply arrived, for example on a timeout or name
                // resolution failure. The as cast gives null for a non-HTTP response. Both cases
                // skip the parsing and let the method return.
                var response = webEx.Response as HttpWebResponse;
                if (response != null && response.StatusCode == HttpStatusCode.Unauthorized)
                {
                    // current just try to parse json and look for Message and Code
                    var responseStr = new StreamReader(response.GetResponseStream()).ReadToEnd();
                    // Json.NET stores nested JSON objects in this dictionary as JObject values,
                    // which is why PasswordRequirements is read as JObject below. A body that is
                    // not JSON throws here and is rewrapped by the catch. A body of literal null
                    // gives a null dictionary, which GetValue tolerates.
                    var unauthDict = JsonConvert.DeserializeObject<Dictionary<string, object>>(responseStr);
                    // Convert.ToString turns a missing key, seen here as null, into an empty
                    // string rather than null. A numeric JSON code such as 3 becomes the string
                    // "3".
                    var message = Convert.ToString(GetValue(unauthDict,"Message"));
                    var code = Convert.ToString(GetValue(unauthDict, "Code"));
                    // A 401 body without a Code is treated as not an authentication error. The
                    // exception thrown here is caught by the catch below and rebuilt with the same
                    // message and webEx as inner exception.
                    if (string.IsNullOrEmpty(code))
                        throw new Exception("Not a valid Intra Authentication error!", webEx);
                    // A code of "3" becomes status 3 and is cast to IntraAuthenticationStatus even
                    // if 3 is not a declared member. A non-numeric code such as "abc" makes
                    // Convert.ToInt32 throw FormatException, which the catch rewraps.
                    var status = Convert.ToInt32(code);
                    // PasswordRequirements is optional. If the key is missing or holds a string,
                    // array or null instead of a JSON object, the as cast yields null and
                    // PasswordReqs stays null.
                    var pswReqs = (GetValue(unauthDict, "PasswordRequirements") as JObject)?.ToObject<PasswordRequirements>();

                    // This throw is caught by the method's own catch block, which lets it out
                    // unchanged.
                    throw new IntraAuthenticationException(message, (IntraAuthenticationStatus)status, webEx)
                    {
                        PasswordReqs = pswReqs
                    };
                }
            }
            catch (Exception ex)
            {
                // Lets the typed exception escape as it is. Without this check it would be
                // flattened into a plain Exception, and callers catching
                // IntraAuthenticationException would never see it.
                if (ex is IntraAuthenticationException)
                    throw;

                // Every other failure keeps only its message, including the invalid-code exception
                // and JSON or conversion errors. The original WebException becomes the inner
                // exception, so the HTTP status and response stay reachable.
                throw new Exception(ex.Message, webEx);
            }
        }

        /// <summary>
        /// Lookup that accepts a null dictionary. A null dictionary gives null rather than
        /// defaultValue, and a missing key gives defaultValue, which every caller here leaves as
        /// null. Keys match case-sensitively under the dictionary's default comparer, so a body
        /// with "message" instead of "Message" reads as missing.
        /// </summary>
        private static object GetValue(Dictionary<string,object> dict, string key, object defaultValue = null)
        {
            if (dict == null)
                return null;

            return dict.ContainsKey(key) ? dict[key] : defaultValue;
        }

        /// <summary>
        /// User and group calls pass straight through to UserRequests. Unlike AuthenticateUser they
        /// catch nothing, so a WebException reaches the caller as thrown.
        /// </summary>
        public int AddGroupUser(GroupUserRecord user, int[] memberOfGroups)
        {
            return UserRequests.AddGroupUser(Client, user, memberOfGroups);
        }

        /// <summary>
        /// Unlike ResetPassword, no profile id or user name is passed, only the new password, and
        /// the result is a bool rather than a ChangePasswordErrorReason.
        /// </summary>
        public bool ChangePassword(string newPassword)
        {
            return UserRequests.ChangePassword(Client, newPassword);
        }

        public bool DoesGroupExist(string groupName, int profileID)
        {
            return UserRequests.DoesGroupExist(Client, groupName, profileID);
        }

        public bool DoesUserExist(string userName, int profileID)
        {
            return UserRequests.DoesUserExist(Client, userName, profileID);
        }

        /// <summary>
        /// The matching UpdateBadPasswords receives only the DataSet and no profile id.
        /// </summary>
        public DataSet GetBadPasswords(int profileId)
        {
            return UserRequests.GetBadPasswords(Client, profileId);
        }

        public DataSet GetGroupMembers(int profileID)
        {
            return UserRequests.GetGroupMembers(Client, profileID);
        }

        public DataSet GetGroups(int profileID)
        {
            return UserRequests.GetGroups(Client, profileID);
        }

        public DataSet GetGroupsAccess(int profileID)
        {
            return UserRequests.GetGroupsAccess(Client, profileID);
        }

        public PasswordChangeAdditionalData GetPasswordRequirements()
        {
            return UserRequests.GetPasswordRequirements(Client);
        }

        public DataSet GetUsers(int profileID)
        {
            return UserRequests.GetUsers(Client, profileID);
        }

        /// <summary>
        /// The reason value from UserRequests is returned as is, with no mapping or check here.
        /// </summary>
        public ChangePasswordErrorReason ResetPassword(int profileId, string username, string newPassword)
        {
            return UserRequests.ResetPassword(Client, profileId, username, newPassword);
        }

        public void ResetUserLockout(int profileId, int userId)
        {
            UserRequests.ResetUserLockout(Client, profileId, userId);
        }

        public void UpdateBadPasswords(DataSet ds)
        {
            UserRequests.UpdateBadPasswords(Client, ds);
        }

        /// <summary>
        /// Three DataSets go in one call, in the order groups, members, access, which matches the
        /// three Get methods above.
        /// </summary>
        public bool UpdateGroups(DataSet dsGroups, DataSet dsGroupMembers, DataSet dsGroupAccess)
        {
            return UserRequests.UpdateGroups(Client, dsGroups, dsGroupMembers, dsGroupAccess);
        }

        /// <summary>
        /// Users and their group memberships travel together, with the users DataSet first.
        /// </summary>
        public bool UpdateGroupUsers(DataSet dsGroupUsers, DataSet dsGroupMembers)
        {
            return UserRequests.UpdateGroupUsers(Client, dsGroupUsers, dsGroupMembers);
        }

        #region IIntraLicenseManagementService Members

        /// <summary>
        /// The returned string is not stored here or passed to EndLicenseUpdateAndApply by this
        /// class. Any pairing of the two calls is left to the caller.
        /// </summary>
        public string BeginLicenseUpdate()
        {
            return LicenseRequests.BeginLicenseUpdate(Client);
        }

        public void EnableClientLicense(AppLicenseState[] licenseStates)
        {
            LicenseRequests.EnableClientLicense(Client, licenseStates);
        }

        /// <summary>
        /// signature and license are forwarded in that order. The bool comes back from
        /// LicenseRequests unchanged.
        /// </summary>
        public bool EndLicenseUpdateAndApply(string signature, string license)
        {
            return LicenseRequests.EndLicenseUpdateAndApply(Client, signature, license);
        }

        public bool IsAppLicensed()
        {
            return LicenseRequests.IsAppLicensed(Client);
        }

        public ZenneRixLicenseInformation RetrieveLicenseInformation()
        {
            return LicenseRequests.RetrieveLicenseInformation(Client);
        }

        #endregion

        #region IIntraProfileManagementService Members

        public BeforeAddNewProfileData GetCreateNewProfileInfo()
        {
            return ProfileRequests.GetCreateNewProfileInfo(Client);
        }

        /// <summary>
        /// The new profile's id comes back as the int returned by ProfileRequests.
        /// </summary>
        public int CreateNewProfile(CreateNewProfileSettings newProfileSettings)
        {
            return ProfileRequests.CreateNewProfile(Client, newProfileSettings);
        }

        /// <summary>
        /// bSaveData is forwarded unchanged, and its effect is decided by ProfileRequests.
        /// </summary>
        public bool DeleteProfile(int profileID, bool bSaveData)
        {
            return ProfileRequests.DeleteProfile(Client, profileID, bSaveData);
        }

        public DataSet GetProfileConfig(int profileID)
        {
            return ProfileRequests.GetProfileConfig(Client, profileID);
        }

        public DataSet GetProfileList()
        {
            return ProfileRequests.GetProfileList(Client);
        }

        public bool UpdateProfileConfig(DataSet ds)
        {
            return ProfileRequests.UpdateProfileConfig(Client, ds);
        }

        public bool UpdateProfileList(DataSet ds)
        {
            return ProfileRequests.UpdateProfileList(Client, ds);
        }

        #endregion

        #region IIntraEmailManagementService Members

        /// <summary>
        /// Email calls go through EmailRequests. Profile-scoped ones take profileID first, and id
        /// arrays such as emailIds are forwarded whole, with no filtering or empty check here.
        /// </summary>
        public void DeleteEmailsFromOutbox(int profileID, int[] emailIds)
        {
            EmailRequests.DeleteEmailsFromOutbox(Client, profileID, emailIds);
        }

        public int GenerateEmails()
        {
            return EmailRequests.GenerateEmails(Client);
        }

        public byte[] GetEmailLogFile(int profileId, string emailLogID)
        {
            return EmailRequests.GetEmailLogFile(Client, profileId, emailLogID);
        }

        public EmailLogRecord[] GetEmailLogRecords(int profileID, int max)
        {
            return EmailRequests.GetEmailLogRecords(Client, profileID, max);
        }

        /// <summary>
        /// Each null filter (fromDate, toDate, maxNumRecords) is forwarded as null rather than
        /// replaced with a default here.
        /// </summary>
        public DataSet GetEmailQueue(int profileID, DateTime? fromDate, DateTime? toDate, int? maxNumRecords)
        {
            return EmailRequests.GetEmailQueue(Client, profileID, fromDate, toDate, maxNumRecords);

        }

        public DataSet GetEmailsToProcess(int profileID)
        {
            return EmailRequests.GetEmailsToProcess(Client, profileID);
        }

        public string[] LookupDnsMxRecords(string domain)
        {
            return EmailRequests.LookupDnsMxRecords(Client, domain);
        }

        public void ProcessInProcessEmails(int profileID, int[] inProcessEmailIds)
        {
            EmailRequests.ProcessInProcessEmails(Client, profileID, inProcessEmailIds);
        }

        /// <summary>
        /// bPurgeOnlySentEmails is passed through, and the choice of what to purge is made by
        /// EmailRequests.
        /// </summary>
        public bool PurgeEmailQueue(int profileID, bool bPurgeOnlySentEmails)
        {
            return EmailRequests.PurgeEmailQueue(Client, profileID, bPurgeOnlySentEmails);
        }

        public bool PurgeEmailsToProcess(int profileID)
        {
            return EmailRequests.PurgeEmailsToProcess(Client, profileID);
        }

        public int SendEmails(int profileID, int[] emailIds)
        {
            return EmailRequests.SendEmails(Client, profileID, emailIds);
        }

        #endregion

        #region IIntraClientManagementService Members

        /// <summary>
        /// Client device calls below use ClientRequests. The new client's id is the int it returns.
        /// </summary>
        public int AddClient(AddClientArgs addClientArgs)
        {
            return ClientRequests.AddClient(Client, addClientArgs);
        }

        /// <summary>
        /// Destination comes first and source second, and that order is kept when forwarding.
        /// </summary>
        public void CopyClientConfiguration(int destClientId, int srcClientId)
        {
            ClientRequests.CopyClientConfiguration(Client, destClientId, srcClientId);
        }

        /// <summary>
        /// Both id arrays go to ClientRequests in a single call.
        /// </summary>
        public void CopyClientProcess(int[] clientProcessIdsToCopy, int[] dstClientIds)
        {
            ClientRequests.CopyClientProcess(Client, clientProcessIdsToCopy, dstClientIds);
        }

        public DataSet GetClientConfig(int profileID)
        {
            return ClientRequests.GetClientConfig(Client, profileID);
        }

        public DataSet GetClients(int profileID)
        {
            return ClientRequests.GetClients(Client, profileID);
        }

        public DataSet GetClientProcessConfig(int profileId)
        {
            return ClientRequests.GetClientProcessConfig(Client, profileId);
        }

        public DataSet GetDefaultDesktopClientConfig(int profileID)
        {
            return ClientRequests.GetDefaultDesktopClientConfig(Client, profileID);
        }

        public UnauthorizedClient[] GetUnauthorizedClients(int profileID, int clientType)
        {
            return ClientRequests.GetUnauthorizedClients(Client, profileID, clientType);
        }

        public bool UpdateClientConfig(DataSet dsClientConfig)
        {
            return ClientRequests.UpdateClientConfig(Client, dsClientConfig);
        }

        public void UpdateClientProcessConfig(DataSet dsClientProcessConfig)
        {
            ClientRequests.UpdateClientProcessConfig(Client, dsClientProcessConfig);
        }

        public bool UpdateClients(DataSet dsClientList)
        {
            return ClientRequests.UpdateClients(Client, dsClientList);
        }

        #endregion

        #region IIntraReportManagementService Members

        /// <summary>
        /// There are two report generation entry points: this one with separate arguments, and
        /// GenerateReportV2 with a single GenerateReportParameters object. Both return the
        /// ReportFile from ReportRequests.
        /// </summary>
        public ReportFile GenerateReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType)
        {
            return ReportRequests.GenerateReport(Client, reportId, standardParameters, reportParameterValues, exportFormatType);
        }

        public ReportFile GenerateReportV2(GenerateReportParameters reportParameters)
        {
            return ReportRequests.GenerateReportV2(Client, reportParameters);
        }

        /// <summary>
        /// standardParameters is passed by ref all the way through, so any value ReportRequests
        /// assigns ends up in the caller's variable.
        /// </summary>
        public ReportFile[] GetReportFiles(int reportId, ref IntraStandardReportParameters standardParameters)
        {
            return ReportRequests.GetReportFiles(Client, reportId, ref standardParameters);
        }

        public ReportParameterFieldDefinition[] GetReportParameters(int reportId, IntraStandardReportParameters standardParameters)
        {
            return ReportRequests.GetReportParameters(Client, reportId, standardParameters);
        }

        public DataSet GetReports(int profileID)
        {
            return ReportRequests.GetReports(Client, profileID);
        }

        public bool RemoveReports(int reportID)
        {
            return ReportRequests.RemoveReports(Client, reportID);
        }

        /// <summary>
        /// The @ prefix lets the C# keyword readonly serve as a parameter name. authKey and query
        /// are forwarded unchanged.
        /// </summary>
        public DataSet RunReportQuery(string authKey, string query, bool @readonly)
        {
            return ReportRequests.RunReportQuery(Client, authKey, query, @readonly);
        }

        /// <summary>
        /// Unlike most update calls here, this one returns an int rather than a bool.
        /// </summary>
        public int UpdateReports(DataSet ds)
        {
            return ReportRequests.UpdateReports(Client, ds);
        }

        #endregion

        #region IIntraResourceManagementService Members

        /// <summary>
        /// Flags use FlagRequests, as a get by profile and an update of the DataSet.
        /// </summary>
        public DataSet GetAllFlags(int profileID)
        {
            return FlagRequests.GetAllFlags(Client, profileID);
        }

        public bool UpdateFlags(DataSet ds)
        {
            return FlagRequests.UpdateFlags(Client, ds);
        }

        #endregion

        #region IIntraDesktopResourceManagementService Members

        /// <summary>
        /// Desktop and mobile advanced relationships are separate. This pair uses
        /// AdvRelsDesktopRequests, while the mobile pair below uses WinMoRequests.
        /// </summary>
        public DataSet GetAdvancedRelationshipsDesktop(int profileID)
        {
            return AdvRelsDesktopRequests.GetAdvancedRelationshipsDesktop(Client, profileID);
        }

        public bool UpdateAdvancedRelationshipsDesktop(DataSet dsAdvRelsDesktop)
        {
            return AdvRelsDesktopRequests.UpdateAdvancedRelationshipsDesktop(Client, dsAdvRelsDesktop);
        }

        /// <summary>
        /// layoutId is nullable and forwarded as is. The int result comes from
        /// DesktopScreenLayoutRequests.
        /// </summary>
        public int AddUpdateScreenLayout(int profileId, int? layoutId, ScreenLayoutRecord screenLayoutInfo)
        {
            return DesktopScreenLayoutRequests.AddUpdateScreenLayout(Client, profileId, layoutId, screenLayoutInfo);
        }

        public DataSet GetScreenLayouts(int profileId)
        {
           return DesktopScreenLayoutRequests.GetScreenLayouts(Client, profileId);
        }

        public void UpdateScreenLayouts(DataSet dsScreenLayouts)
        {
            DesktopScreenLayoutRequests.UpdateScreenLayouts(Client, dsScreenLayouts);
        }

        #endregion

       #region IIntraMobileService Members

        /// <summary>
        /// Mobile relationships and labels both go through WinMoRequests.
        /// </summary>
        public DataSet GetAdvancedRelationshipsMobile(int profileID)
        {
            return WinMoRequests.GetAdvancedRelationshipsMobile(Client, profileID);
        }

        public bool UpdateAdvancedRelationshipsMobile(DataSet dsAdvRelsMobile)
        {
            return WinMoRequests.UpdateAdvancedRelationshipsMobile(Client, dsAdvRelsMobile);
        }

        public DataSet GetMobileLabels(int profileId)
        {
            return WinMoRequests.GetMobileLabels(Client, profileId);
        }

        public bool UpdateMobileLabels(DataSet dsMobileLabels)
        {
            return WinMoRequests.UpdateMobileLabels(Client, dsMobileLabels);
        }

        #endregion
        
        #region IIntraTaskManagementService Members

        public DataSet GetBasicTaskInfo(int profileId)
        {
            return ServerTaskRequests.GetBasicTaskInfo(Client, profileId);
        }

        public Dictionary<string, DateTimeOffset?> GetScheduledJobRuntimes()
        {
            return ServerTaskRequests.GetScheduledJobRuntimes(Client);
        }

        /// <summary>
        /// Task resolves through this file's using directives, which do not include
        /// System.Threading.Tasks, so this is not an awaitable Task and the call blocks until
        /// ServerTaskRequests returns.
        /// </summary>
        public Task GetTask(int profileId, int taskId)
        {
            return ServerTaskRequests.GetTask(Client, profileId, taskId);
        }

        public DataSet GetTaskLogDetails(string instanceID, int logsAfterID)
        {
            return ServerTaskRequests.GetTaskLogDetails(Client, instanceID, logsAfterID);
        }

        /// <summary>
        /// totalNumItems is an out parameter filled by ServerTaskRequests alongside the rows
        /// between startIndex and endIndex.
        /// </summary>
        public DataSet GetTaskLogs(int taskId, int startIndex, int endIndex, out int totalNumItems)
        {
            return ServerTaskRequests.GetTaskLogs(Client, taskId, startIndex, endIndex, out totalNumItems);
        }

        /// <summary>
        /// instanceId is returned through an out parameter. Its string type matches the instanceID
        /// taken by GetTaskLogDetails.
        /// </summary>
        public bool RunTask(int profileId, int taskId, out string instanceId)
        {
            return ServerTaskRequests.RunTask(Client, profileId, taskId, out instanceId);
        }

        /// <summary>
        /// Each DataObjectWrapper&lt;Task&gt; entry goes to ServerTaskRequests in one array
        /// together with the profile id.
        /// </summary>
        public bool UpdateTasks(int profileId, DataObjectWrapper<Task>[] updateEntries)
        {
            return ServerTaskRequests.UpdateTasks(Client, profileId, updateEntries);
        }

        #endregion

        #region IIntraDesktopManagementService Members

        /// <summary>
        /// Barcode whitelist and carrier calls share one region but use two helpers,
        /// BarcodeWhitelistRequests and ExternalCarrierRequests.
        /// </summary>
        public DataSet GetBarcodeWhitelist(int profileId)
        {
            return BarcodeWhitelistRequests.GetBarcodeWhitelist(Client, profileId);
        }

        public void LoadDefaultBarcodeWhitelist(int profileId)
        {
            BarcodeWhitelistRequests.LoadDefaultBarcodeWhitelist(Client, profileId);
        }

        public void UpdateBarcodeWhitelist(DataSet ds)
        {
            BarcodeWhitelistRequests.UpdateBarcodeWhitelist(Client, ds);
        }

        public DataSet GetCarriers(int profileID)
        {
            return ExternalCarrierRequests.GetCarriers(Client, profileID);
        }

        public void LoadDefaultCarrierServiceRelationships(int profileID)
        {
            ExternalCarrierRequests.LoadDefaultCarrierServiceRelationships(Client, profileID);
        }

        public bool UpdateCarriers(DataSet ds)
        {
            return ExternalCarrierRequests.UpdateCarriers(Client, ds);
        }

        #endregion

        #region IIntraAutomationService Members

        /// <summary>
        /// clientProcessId and afterDate are both nullable and forwarded without defaults.
        /// </summary>
        public DataSet GetClientProcessAutomationExecutionCount(int? clientProcessId, DateTime? afterDate)
        {
            return MobileAutomationRequests.GetClientProcessAutomationExecutionCount(Client, clientProcessId, afterDate);
        }

        public DataSet GetClientProcessAutomationLogDetails(string executionId)
        {
            return MobileAutomationRequests.GetClientProcessAutomationLogDetails(Client, executionId);
        }

        /// <summary>
        /// pageNumber and count are forwarded without range checks, and outputOnlyLogs is passed
        /// through as given.
        /// </summary>
        public DataSet GetClientProcessAutomationLogs(int ruleId, int pageNumber, int count, bool outputOnlyLogs)
        {
            return MobileAutomationRequests.GetClientProcessAutomationLogs(Client, ruleId, pageNumber, count, outputOnlyLogs);
        }

        public DataSet GetClientProcessAutomationRules(int profileId)
        {
            return MobileAutomationRequests.GetClientProcessAutomationRules(Client, profileId);
        }

        public DataSet GetClientProcessAutomationRuleVersion(int ruleId, int version)
        {
            return MobileAutomationRequests.GetClientProcessAutomationRuleVersion(Client, ruleId, version);
        }

        public void UpdateClientProcessAutomationRules(DataSet dsAutomationRules)
        {
            MobileAutomationRequests.UpdateClientProcessAutomationRules(Client, dsAutomationRules);
        }

        /// <summary>
        /// Configuration sets sit in the automation region but go through ConfigurationSetRequests.
        /// </summary>
        public DataSet GetConfigurationSets(int profileId)
        {
            return ConfigurationSetRequests.GetConfigurationSets(Client, profileId);
        }

        public DataSet GetConfigurationSetVersion(int configSetId, int version)
        {
            return ConfigurationSetRequests.GetConfigurationSetVersion(Client, configSetId, version);
        }

        public void UpdateConfigurationSets(DataSet dsConfigurationSets)
        {
            ConfigurationSetRequests.UpdateConfigurationSets(Client, dsConfigurationSets);
        }

        #endregion

        #region IIntraServiceAccountService

        public DataSet GetServiceAccounts(int profileId)
        {
            return ServiceAccountRequests.GetServiceAccounts(Client, profileId);
        }

        /// <summary>
        /// Only ProtocolError failures, where the server did answer with an error status, are
        /// rewrapped so the message carries the server's reply text. Timeouts and connection
        /// failures go through the bare throw unchanged.
        /// </summary>
        public bool TestServiceAccount(ServiceAccountBase account, object testData)
        {
            try
            {
                return ServiceAccountRequests.TestServiceAccount(Client, account, testData);
            }
            catch (WebException ex)
            {
                if (ex.Status == WebExceptionStatus.ProtocolError)
                {
                    // The new Exception is built from the fixed prefix plus the response message
                    // only.
                    throw new Exception("Service Account Test Error: " + ex.GetProtocolErrorResponseMessage());
                }

                throw;
            }
        }

        /// <summary>
        /// Single-account update returning an int, next to the batch update below that takes a
        /// whole DataSet and returns nothing.
        /// </summary>
        public int UpdateServiceAccount(int profileId, ServiceAccountBase serviceAccount)
        {
            return ServiceAccountRequests.UpdateServiceAccount(Client, profileId, serviceAccount);
        }

        public void UpdateServiceAccounts(DataSet dsServiceAccounts)
        {
            ServiceAccountRequests.UpdateServiceAccounts(Client, dsServiceAccounts);
        }
        #endregion

        #region IIntraStatusManagementService Members

        /// <summary>
        /// Statuses use StatusRequests, with a get by profile and an update of the DataSet.
        /// </summary>
        public DataSet GetStatuses(int profileID)
        {
            return StatusRequests.GetStatuses(Client, profileID);
        }

        public bool UpdateStatus(DataSet ds)
        {
            return StatusRequests.UpdateStatus(Client, ds);
        }

        #endregion

        #region IIntraUserManagementService Members

        /// <summary>
        /// The recipient, the new user and the group ids are all forwarded to RecipientRequests in
        /// one call.
        /// </summary>
        public AddNewRecipientReturn AddRecipient(int profileID, RecipientRecord recipient, GroupUserRecord newUser, int[] assignedGroups)
        {
            return RecipientRequests.AddRecipient(Client, profileID, recipient, newUser, assignedGroups);
        }

        /// <summary>
        /// The method name keeps the same spelling as the interface member, so renaming it here
        /// alone would break the interface implementation.
        /// </summary>
        public DataSet GetCustomRepientView(CustomRecipientViewConfiguration properties, Dictionary<string, string> queryParameters)
        {
            return RecipientRequests.GetCustomRepientView(Client, properties, queryParameters);
        }

        /// <summary>
        /// The filter clauses are forwarded as an array. An empty or null array is passed on as
        /// given.
        /// </summary>
        public DataSet GetFilteredRecipients(int profileId, RecipientFilterClause[] recipientFilter)
        {
            return RecipientRequests.GetFilteredRecipients(Client, profileId, recipientFilter);
        }

        public DataSet GetRecipientHistory(int recipientId, bool bIncludeCurrent)
        {
            return RecipientRequests.GetRecipientHistory(Client, recipientId, bIncludeCurrent);
        }

        public DataSet GetRecipientNotifications(int profileID, string empID)
        {
            return RecipientRequests.GetRecipientNotifications(Client, profileID, empID);
        }

        public DataSet GetRecipientsAndLocations(int profileID)
        {
            return RecipientRequests.GetRecipientsAndLocations(Client, profileID);
        }

        public DataSet GetRecipVars(int profileID)
        {
            return RecipientRequests.GetRecipVars(Client, profileID);
        }

        /// <summary>
        /// batchId is nullable and bIsEnd is forwarded with each call. The int result is whatever
        /// RecipientRequests reports.
        /// </summary>
        public int ImportRecipients(int? batchId, DataTable dtRecipients, RecipientImportSettings recipImportSettings, bool bIsEnd)
        {
            return RecipientRequests.ImportRecipients(Client, batchId, dtRecipients, recipImportSettings, bIsEnd);
        }

        /// <summary>
        /// A test notification goes through the same helper as the recipient calls, with the
        /// profile id first.
        /// </summary>
        public bool SendTestRecipientNotification(int profileID, RecipientNotification notification)
        {
            return RecipientRequests.SendTestRecipientNotification(Client, profileID, notification);
        }

        public bool UpdateRecipientNotifications(DataSet dsNotifications)
        {
            return RecipientRequests.UpdateRecipientNotifications(Client, dsNotifications);
        }

        public bool UpdateRecipientsAndLocations(DataSet ds)
        {
            return RecipientRequests.UpdateRecipientsAndLocations(Client, ds);
        }

        public bool UpdateRecipVars(DataSet ds)
        {
            return RecipientRequests.UpdateRecipVars(Client, ds);
        }

        #endregion

        #region IIntraSystemManagementService Members

        /// <summary>
        /// Global configuration comes in two forms, client and system. Only the system update
        /// returns a bool.
        /// </summary>
        public DataSet GetClientGlobalConfig()
        {
            return GlobalConfigRequests.GetClientGlobalConfig(Client);
        }

        public DataSet GetGlobalConfig()
        {
            return GlobalConfigRequests.GetGlobalConfig(Client);
        }

        public void UpdateClientGlobalConfig(DataSet ds)
        {
            GlobalConfigRequests.UpdateClientGlobalConfig(Client, ds);
        }

        public bool UpdateGlobalConfig(DataSet ds)
        {
            return GlobalConfigRequests.UpdateGlobalConfig(Client, ds);
        }

        #endregion

        #region IIntraSystemResourceManagementService Members

        /// <summary>
        /// Printer labels use PrinterLabelRequests for both get and update.
        /// </summary>
        public DataSet GetLabels(int profileID)
        {
            return PrinterLabelRequests.GetLabels(Client, profileID);
        }

        public bool UpdateLabels(DataSet ds)
        {
            return PrinterLabelRequests.UpdateLabels(Client, ds);
        }

        #endregion

        #region IIntraVarManagementService Members

        /// <summary>
        /// Each variable kind here (history, item, pick-up) has its own helper class, a get for
        /// names, a get for values, and one update that takes the matching DataSets in order.
        /// </summary>
        public DataSet GetHistoryVars(int profileID)
        {
            return HistoryVarRequests.GetHistoryVars(Client, profileID);
        }

        public DataSet GetHistoryVarValues(int profileID)
        {
            return HistoryVarRequests.GetHistoryVarValues(Client, profileID);
        }

        public bool UpdateHistoryVars(DataSet dsHistoryVarNames, DataSet dsHistoryVarValues)
        {
            return HistoryVarRequests.UpdateHistoryVars(Client, dsHistoryVarNames, dsHistoryVarValues);
        }

        public DataSet GetItemVars(int profileID)
        {
            return ItemVarRequests.GetItemVars(Client, profileID);
        }

        public DataSet GetItemVarValues(int profileID)
        {
            return ItemVarRequests.GetItemVarValues(Client, profileID);
        }

        /// <summary>
        /// Item variables are updated together with value lists and their values, forwarded in that
        /// order.
        /// </summary>
        public bool UpdateItemVars(DataSet dsItemVars, DataSet dsValueLists, DataSet dsValueListValues)
        {
            return ItemVarRequests.UpdateItemVars(Client, dsItemVars, dsValueLists, dsValueListValues);
        }

        public DataSet GetPickUpVars(int profileID)
        {
            return PickUpVarRequests.GetPickUpVars(Client, profileID);
        }

        public DataSet GetPickUpVarValues(int profileID)
        {
            return PickUpVarRequests.GetPickUpVarValues(Client, profileID);
        }

        public bool UpdatePickUpVars(DataSet dsPickupVars, DataSet dsPickupVarValues)
        {
            return PickUpVarRequests.UpdatePickUpVars(Client, dsPickupVars, dsPickupVarValues);
        }

        #endregion

        #region IIntraMiscManagementService Members

        /// <summary>
        /// Kiosk print calls exchange parameter objects with KioskRequests instead of DataSets.
        /// </summary>
        public GetJobLogReturnData GetKioskPrintJobLogs(GetJobLogParameters parameters)
        {
            return KioskRequests.GetKioskPrintJobLogs(Client, parameters);
        }

        public GetPrintQueueReturnData GetKioskPrintQueue(GetPrintQueueParameters parameters)
        {
            return KioskRequests.GetKioskPrintQueue(Client, parameters);
        }

        public void UpdateKioskPrintQueueStatus(UpdatePrintQueueStatusParams parameters)
        {
            KioskRequests.UpdateKioskPrintQueueStatus(Client, parameters);
        }

        /// <summary>
        /// Takes the same string id that GetQueryResults receives as queryId.
        /// </summary>
        public bool CancelQueryResults(string queryId)
        {
            return MiscRequests.CancelQueryResults(Client, queryId);
        }

        public DataSet GetQueryColumnNames(int profileId, string query)
        {
            return MiscRequests.GetQueryColumnNames(Client, profileId, query);
        }

        /// <summary>
        /// queryId and inputParameters are forwarded with the query. maxRecords is passed through
        /// without a check here.
        /// </summary>
        public QueryResults GetQueryResults(string query, int maxRecords, Dictionary<string, object> inputParameters,
                                            string queryId)
        {
            return MiscRequests.GetQueryResults(Client, query, maxRecords, inputParameters, queryId);
        }

        public string ProcessQueryResultsTemplate(int profileId, string query, string template)
        {
            return MiscRequests.ProcessQueryResultsTemplate(Client, profileId, query, template);
        }

        /// <summary>
        /// System user calls sit in this region but use UserRequests, like the user calls near the
        /// top of the class.
        /// </summary>
        public IntraSystemUser[] GetSystemUsers()
        {
            return UserRequests.GetSystemUsers(Client);
        }

        public bool UpdateSystemUsers(Contracts.Data.SystemUsers.IntraSystemUser[] updatedSystemUsers)
        {
            return UserRequests.UpdateSystemUsers(Client, updatedSystemUsers);
        }

        public DataSet GetAssetScanCountStats(AssetCountParameters parameters)
        {
            return MiscRequests.GetAssetScanCountStats(Client, parameters);
        }

        public ZenneRixServerInformation GetServerInformation()
        {
            return MiscRequests.GetServerInformation(Client);
        }

        #endregion

        #region IIntraValueListManagementService Members

        /// <summary>
        /// Value lists use ValueListRequests, and values are fetched per list id.
        /// </summary>
        public DataSet GetValueListNames(int profileID)
        {
            return ValueListRequests.GetValueListNames(Client, profileID);
        }

        public DataSet GetValueListValues(int profileID, int valueListId)
        {
            return ValueListRequests.GetValueListValues(Client, profileID, valueListId);
        }

        public bool UpdateValueLists(DataSet dsValueLists, DataSet dsValueListValues)
        {
            return ValueListRequests.UpdateValueLists(Client, dsValueLists, dsValueListValues);
        }

        #endregion

        #region IIntraWebManagementService Members

        /// <summary>
        /// Web configuration, security control and several other members in this class are served
        /// by MiscRequests.
        /// </summary>
        public DataSet GetWebConfig(int profileID)
        {
            return MiscRequests.GetWebConfig(Client, profileID);
        }

        public bool UpdateWebConfig(DataSet dt)
        {
            return MiscRequests.UpdateWebConfig(Client, dt);
        }

        #endregion

        #region IIntraSecurityManagementService Members

        public DataSet GetSecurityControl(int profileID)
        {
            return MiscRequests.GetSecurityControl(Client, profileID);
        }

        public bool UpdateSecurityControl(DataSet ds)
        {
            return MiscRequests.UpdateSecurityControl(Client, ds);
        }

        #endregion

        #region IIntraClientService Members

        /// <summary>
        /// These three go through ManagementClientRequests, the same helper AuthenticateUser uses,
        /// but without its 401 handling.
        /// </summary>
        public DataSet GetAppInstances(string clientName, ZenneRixClientType appType)
        {
            return ManagementClientRequests.GetAppInstances(Client, clientName, appType);
        }

        public ClientDeviceDetails GetClientDetails(string clientName)
        {
            return ManagementClientRequests.GetClientDetails(Client, clientName);
        }

        public void RevokeAppAuthentication(int appInstanceId)
        {
            ManagementClientRequests.RevokeAppAuthentication(Client, appInstanceId);
        }

        #endregion

        #region IIntraMonitoringService

        /// <summary>
        /// totalNumRecords is passed by ref, so the caller's value goes in and whatever
        /// MiscRequests sets comes back. clientType is nullable and forwarded as is.
        /// </summary>
        public DataSet GetApplicationErrors(string clientName, ZenneRixClientType? clientType, int startIndex,
                                            int maxNumRecords, ref int totalNumRecords)
        {

            return MiscRequests.GetApplicationErrors(Client, clientName, clientType, startIndex, maxNumRecords,
                                                     ref totalNumRecords);
        }

        public DateTime? GetEarliestAssetDate(int profileId)
        {
            return MiscRequests.GetEarliestAssetDate(Client, profileId);
        }

        /// <summary>
        /// Business calendar calls use BusinessCalendarRequests, and the get is scoped by profile
        /// and year.
        /// </summary>
        public DataSet GetBusinessCalendar(int profileId, int year)
        {
            return BusinessCalendarRequests.GetBusinessCalendar(Client, profileId, year);
        }

        public bool BuildBusinessCalendar(int profileID, CalendarBuilderHolidayParameters holidayParams, CalendarBuilderBusinessDayParameters businessDayParams)
        {
            return BusinessCalendarRequests.BuildBusinessCalendar(Client, profileID, holidayParams, businessDayParams);
        }

        public bool UpdateBusinessCalendar(int profileId, DataSet dsHolidayCalendar)
        {
            return BusinessCalendarRequests.UpdateBusinessCalendar(Client, profileId, dsHolidayCalendar);
        }

        /// <summary>
        /// imagesToReturn goes out as the request, and a new collection comes back from
        /// ManagementClientRequests.
        /// </summary>
        public IntraImageDataCollection GetImageData(int profileId, IntraImageDataCollection imagesToReturn)
        {
            return ManagementClientRequests.GetImageData(Client, profileId, imagesToReturn);
        }

        /// <summary>
        /// The interface member is named with Intra while the helper is
        /// MiscRequests.GetElvetixListValues. paramValue is an untyped object forwarded as given.
        /// </summary>
        public IntraValueListItem[] GetIntraListValues(int profileId, IntraValueListType listType, object paramValue)
        {
            return MiscRequests.GetElvetixListValues(Client, profileId, listType, paramValue);
        }

        public DataSet GetMobileDeliveryDataPreview(DeliveryConfigurationSet properties,
                                                    Dictionary<string, object> queryParameters)
        {
            return MobileRequests.GetMobileDeliveryDataPreview(Client, properties, queryParameters);
        }

        /// <summary>
        /// Same by-ref total pattern as GetApplicationErrors, here through MobileRequests.
        /// </summary>
        public DataSet GetMobileSyncHistory(string clientName, int startIndex, int maxNumRecords,
                                            ref int totalNumRecords)
        {
            return MobileRequests.GetMobileSyncHistory(Client, clientName, startIndex, maxNumRecords, ref totalNumRecords);
        }

        #endregion

        #region IIntraSystemTablesManagementService Members

        /// <summary>
        /// The file goes out as a byte array with its name. The string returned by SweepsRequests
        /// is passed back unchanged.
        /// </summary>
        public string ImportSweepReferences(int profileId, string filename, byte[] file)
        {
            return SweepsRequests.ImportSweepReferences(Client, profileId, filename, file);
        }

        /// <summary>
        /// exportType is a free string forwarded without a check, and the bytes come back as
        /// SweepsRequests produces them.
        /// </summary>
        public byte[] ExportSweepReferences(int profileId, string exportType)
        {
            return SweepsRequests.ExportSweepReferences(Client, profileId, exportType);
        }

        public DataSet GetSweepReferences(int profileId)
        {
            return SweepsRequests.GetSweepReferences(Client, profileId);
        }

        public void UpdateSweepReferences(DataSet ds)
        {
            SweepsRequests.UpdateSweepReferences(Client, ds);
        }

        #endregion
    }
}
