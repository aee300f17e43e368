/*
 * Wraps the lapi/mc task endpoints of the management console: basic task info, scheduled run
 * times, a single task, its logs and log details, running a task and saving task edits. Most calls
 * post and return the server's reply directly. GetTaskLogs also reads a response header from the
 * request object it keeps, and RunTask unpacks a small DTO into a return value and an out
 * parameter. GetTask and UpdateTasks use the same pair of converters, one when receiving and one
 * when sending, so a Task is written the same way it is read.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Linq;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.Reporting;
using Elvetix.Contracts.Data.Password;
using Elvetix.Contracts.Data.ValueLists;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Data.RateEngine;
using Elvetix.Contracts.Scheduler;
using Elvetix.Contracts.Reporting;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Dtos;
using Elvetix.Core.Tasks;
using Elvetix.Core.Tasks.Converters;
using Elvetix.Core.ServiceAccounts;
using Elvetix.Desktop.Core.Dtos;
using Elvetix.Desktop.WebClient.Legacy.Requests;
using Elvetix.Import.Data;
using Elvetix.Import.Data.Steps;
using Newtonsoft.Json;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ServerTaskRequests
    {
        public static DataSet GetBasicTaskInfo(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetBasicTaskInfo")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        /// <summary>
        /// Values may be null because the dictionary's value type is nullable; the keys are
        /// whatever the server returns.
        /// </summary>
        public static Dictionary<string, DateTimeOffset?> GetScheduledJobRuntimes(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/mc/GetScheduledJobRuntimes")
                .UseAuthorization()
                .Post<Dictionary<string, DateTimeOffset?>>(null);
        }

        public static Task GetTask(this LegacyWebClient client, int profileId, int taskId)
        {
            // ReceivesJson gets the action and trigger converters so those parts of the Task are
            // read by them; the profile and task IDs go as ProfileID and TaskID.
            return client
                .CreateRequest("lapi/mc/GetTask")
                .UseAuthorization()
                .ReceivesJson(
                    new TaskActionJsonConverter(),
                    new TaskTriggerJsonConverter()
                )
                .Post<Task>(new
                {
                    ProfileID = profileId,
                    TaskID = taskId,
                });
        }

        public static DataSet GetTaskLogDetails(this LegacyWebClient client, string instanceID, int logsAfterID)
        {
            // logsAfterID is passed through as LogsAfterID; this method does no paging of its own.
            return client
                .CreateRequest("lapi/mc/GetTaskLogDetails")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    InstanceID = instanceID,
                    LogsAfterID = logsAfterID,
                });
        }

        /// <summary>
        /// Shape of a log page with its total count. GetTaskLogs instead reads the count from a
        /// response header.
        /// </summary>
        internal class GetTaskLogsDto
        {
            public DataSet Data { get; set; }
            public int TotalNumItems { get; set; }
        }

        public static DataSet GetTaskLogs(this LegacyWebClient client, int taskId, int startIndex, int endIndex, out int totalNumItems)
        {
            // The built request is kept in a variable rather than chained to the end, because its
            // LastResponseHeaders must be read after Post returns.
            var webRequest = client
                .CreateRequest("lapi/mc/GetTaskLogs")
                .UseAuthorization()
                .ReceivesXml();
            var dataSet = webRequest.Post<DataSet>(new
            {
                TaskID = taskId,
                StartIndex = startIndex,
                EndIndex = endIndex,
            });
            // Read after Post so the headers belong to this call's reply.
            var headers = webRequest.LastResponseHeaders;
            // The count stays 0 when the server sends no X-BRIVOBEX-TotalNumItems header.
            totalNumItems = 0;
            if (headers.ContainsKey("X-BRIVOBEX-TotalNumItems"))
            {
                // Takes the header's first value. A value of 250 gives totalNumItems 250, a header
                // present with no value gives null and Convert.ToInt32 turns that into 0, and a
                // non-numeric value throws FormatException.
                totalNumItems = Convert.ToInt32(headers["X-BRIVOBEX-TotalNumItems"].FirstOrDefault());
            }
            return dataSet;
        }

        /// <summary>
        /// Server reply for RunTask, which splits it into its return value and its out parameter.
        /// </summary>
        internal class RunTaskDto
        {
            public bool Success { get; set; }
            public string InstanceId { get; set; }
        }

        public static bool RunTask(this LegacyWebClient client, int profileId, int taskId, out string instanceId)
        {
            var result = client
                .CreateRequest("lapi/mc/RunTask")
                .UseAuthorization()
                .Post<RunTaskDto>(new
                {
                    ProfileID = profileId,
                    TaskID = taskId,
                });
            // instanceId is assigned whatever the reply holds, whether or not Success is true.
            instanceId = result.InstanceId;
            return result.Success;
        }

        public static bool UpdateTasks(this LegacyWebClient client, int profileId, DataObjectWrapper<Task>[] updateEntries)
        {
            // SendsJson here mirrors the converters that GetTask passes to ReceivesJson. The
            // updates are wrapped with the profile ID as ProfileID and UpdateEntries.
            return client
                .CreateRequest("lapi/mc/UpdateTasks")
                .UseAuthorization()
                .SendsJson(
                    new TaskActionJsonConverter(),
                    new TaskTriggerJsonConverter()
                )
                .Post<bool>(new
                {
                    ProfileID = profileId,
                    UpdateEntries = updateEntries,
                });
        }
    }
}
