/*
 * Moves sweep references between the management console and the server over lapi/mc: import from a
 * file, export to bytes, read as a DataSet and save an edited DataSet. Import and export carry
 * their data inside the request and reply bodies rather than through file paths. The read and save
 * pair use ReceivesXml and SendsXml.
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
    public static class SweepsRequests
    {
        public static string ImportSweepReferences(this LegacyWebClient client, int profileId, string filename, byte[] file)
        {
            // The whole file goes in the body as a byte array next to its name and the profile ID.
            // Nothing here limits its size, and the returned string comes straight from the
            // server.
            return client
                .CreateRequest("lapi/mc/ImportSweepReferences")
                .UseAuthorization()
                .Post<string>(new
                {
                    ProfileID = profileId,
                    Filename = filename,
                    File = file,
                });
        }

        public static byte[] ExportSweepReferences(this LegacyWebClient client, int profileId, string exportType)
        {
            // exportType is passed as a string with no check, so its accepted values are set by
            // the server; the returned bytes are the exported content.
            return client
                .CreateRequest("lapi/mc/ExportSweepReferences")
                .UseAuthorization()
                .Post<byte[]>(new
                {
                    ProfileID = profileId,
                    ExportType = exportType,
                });
        }

        public static DataSet GetSweepReferences(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetSweepReferences")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static void UpdateSweepReferences(this LegacyWebClient client, DataSet ds)
        {
            // The reply is read as object and dropped.
            client
                .CreateRequest("lapi/mc/UpdateSweepReferences")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(ds);
        }
    }
}
