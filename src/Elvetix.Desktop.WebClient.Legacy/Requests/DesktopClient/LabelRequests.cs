/*
 * Fetches and saves single label records over lapi/dc. GetLabel posts the bare label ID and
 * returns a LabelRecord, and UpdateLabel posts the whole record and returns the server's int.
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
using Newtonsoft.Json;
using Elvetix.Desktop.WebClient.Legacy.Requests;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class LabelRequests
    {
        public static LabelRecord GetLabel(this LegacyWebClient client, int labelId)
        {
            // The ID is sent as the entire body rather than inside a named field.
            return client.CreateRequest("lapi/dc/GetLabel")
                .UseAuthorization()
                .Post<LabelRecord>(labelId);
        }

        public static int UpdateLabel(this LegacyWebClient client, LabelRecord label)
        {
            // The int result is passed back untouched; this method gives it no meaning of its own.
            return client.CreateRequest("lapi/dc/UpdateLabel")
                .UseAuthorization()
                .Post<int>(label);
        }
    }
}
