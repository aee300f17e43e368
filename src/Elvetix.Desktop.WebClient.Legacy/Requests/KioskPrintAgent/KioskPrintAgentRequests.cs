/*
 * Calls the lapi/kpa endpoints for a kiosk print agent: logging in, testing the connection,
 * listing print job descriptions, fetching the items queued for a profile and reporting queue
 * progress back. Every call goes through UseAuthorization and Post. The two void methods read the
 * reply as object and drop it, so for them only a normal return or an exception reaches the
 * caller.
 */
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
using Elvetix.Core.Scheduler;
using Elvetix.Core.JobScheduler;
using Newtonsoft.Json;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.KioskPrintAgent
{
    public static class KioskPrintAgentRequests
    {
        public static JobDescription[] GetAllPrintJobDescriptions(this LegacyWebClient client)
        {
            // Both converters are handed to ReceivesJson so that the schedule parts of each
            // JobDescription are read by them rather than by plain deserialization.
            return client
                .CreateRequest("lapi/kpa/GetAllPrintJobDescriptions")
                .UseAuthorization()
                .ReceivesJson(
                    new ScheduleJsonConverter(),
                    new MonthlyScheduleParametersJsonConverter()
                )
                .Post<JobDescription[]>(null);
        }

        public static PrintJobData GetItemsToPrint(this LegacyWebClient client, int profileId)
        {
            // The profile ID alone is the body; the returned PrintJobData is whatever the server
            // sends for it.
            return client
                .CreateRequest("lapi/kpa/GetItemsToPrint")
                .UseAuthorization()
                .Post<PrintJobData>(profileId);
        }

        /// <summary>
        /// LoginRequests.Login extends LegacyWebClient with the same parameter list, so if both
        /// namespaces are imported a plain client.Login() call is ambiguous.
        /// </summary>
        public static string Login(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/kpa/Login")
                .UseAuthorization()
                .Post<string>(null);
        }
        public static void TestConnection(this LegacyWebClient client)
        {
            client
                .CreateRequest("lapi/kpa/TestConnection")
                .UseAuthorization()
                .Post<object>(null);
        }
        public static void UpdatePrintQueue(this LegacyWebClient client, KioskPrintQueueUpdate[] updateInfo, bool bIsCompleted)
        {
            // The update array and the completion flag travel in one body as UpdateInfo and
            // BIsCompleted. An empty array is posted as it is.
            client
                .CreateRequest("lapi/kpa/UpdatePrintQueue")
                .UseAuthorization()
                .Post<object>(new
                {
                    UpdateInfo = updateInfo,
                    BIsCompleted = bIsCompleted,
                });
        }
    }
}
