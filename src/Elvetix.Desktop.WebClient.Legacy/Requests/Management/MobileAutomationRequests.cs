/*
 * Reads and updates client process automation data. The reads cover execution counts, logs and log
 * details, the rules of a profile, and one version of a rule. The single write updates the rules
 * in bulk. Each read chains ReceivesXml and returns a DataSet. The write sends a DataSet with
 * SendsXml and drops the result. Filters go out as anonymous objects whose property names become
 * the body keys.
 */
using System;
using System.Data;
using Elvetix.Contracts.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class MobileAutomationRequests
    {
        /// <summary>
        /// Both filters are nullable and are put in the body even when they are null. How a null
        /// value is written depends on Post.
        /// </summary>
        public static DataSet GetClientProcessAutomationExecutionCount(
            this LegacyWebClient client,
            int? clientProcessId,
            DateTime? afterDate)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessAutomationExecutionCount")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new {ClientProcessId = clientProcessId, AfterDate = afterDate});
        }

        /// <summary>
        /// The execution ID string is posted as the bare body.
        /// </summary>
        public static DataSet GetClientProcessAutomationLogDetails(
            this LegacyWebClient client,
            string executionId)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessAutomationLogDetails")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(executionId);
        }

        /// <summary>
        /// pageNumber and count are passed on without a check, so a page of 0 or a negative count
        /// reaches the server as given. outputOnlyLogs travels as OutputOnlyLogs.
        /// </summary>
        public static DataSet GetClientProcessAutomationLogs(
            this LegacyWebClient client,
            int ruleId,
            int pageNumber,
            int count,
            bool outputOnlyLogs)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessAutomationLogs")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { RuleId = ruleId, PageNumber = pageNumber, Count = count, OutputOnlyLogs = outputOnlyLogs });
        }

        public static DataSet GetClientProcessAutomationRules(
            this LegacyWebClient client,
            int profileId)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessAutomationRules")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        /// <summary>
        /// Asks for one version of a rule, sending the rule ID and the version number together in
        /// one body.
        /// </summary>
        public static DataSet GetClientProcessAutomationRuleVersion(
            this LegacyWebClient client,
            int ruleId,
            int version)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessAutomationRuleVersion")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { RuleId = ruleId, Version = version });
        }

        /// <summary>
        /// The whole rules DataSet is the body. The object result is dropped, so no success flag
        /// comes back.
        /// </summary>
        public static void UpdateClientProcessAutomationRules(
            this LegacyWebClient client,
            DataSet dsAutomationRules)
        {
            client.CreateRequest("lapi/mc/UpdateClientProcessAutomationRules")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(dsAutomationRules);
        }
    }
}
