/*
 * Reads and writes flags through two lapi/dc endpoints. GetFlags returns a DataSet for one flag
 * type and reference ID. UpdateFlag sends one flag record together with the operation to apply and
 * returns an int from the server.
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
using Newtonsoft.Json;
using Elvetix.Desktop.WebClient.Legacy.Requests;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class FlagRequests
    {
        public static DataSet GetFlags(this LegacyWebClient client, FlagType flagType, string refId)
        {
            // FlagType and RefID are the body's field names. refId is passed on unchecked, so a
            // null or empty value is left to the server.
            return client.CreateRequest("lapi/dc/GetFlags")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    FlagType = flagType,
                    RefID = refId,
                });
        }

        public static int UpdateFlag(this LegacyWebClient client, FlagOperation flagOp, FlagRecord flag)
        {
            // Unlike GetFlags this call has no ReceivesXml, so the int reply is read in the
            // request's default format, with FlagOp and Flag as the body fields.
            return client.CreateRequest("lapi/dc/UpdateFlag")
                .UseAuthorization()
                .Post<int>(new
                {
                    FlagOp = flagOp,
                    Flag = flag,
                });
        }
    }
}
