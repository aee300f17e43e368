/*
 * Loads and saves statuses for the management console. GetStatuses posts a profile ID and returns
 * a DataSet, and UpdateStatus posts an edited DataSet back with SendsXml and returns the server's
 * bool.
 */
using System.Data;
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
    public static class StatusRequests
    {
        public static DataSet GetStatuses(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetStatuses")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static bool UpdateStatus(this LegacyWebClient client, DataSet ds)
        {
            // Takes no profile ID, unlike GetStatuses, so only what the DataSet itself holds is
            // sent.
            return client
                .CreateRequest("lapi/mc/UpdateStatus")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
