/*
 * Reads and saves value lists over lapi/mc at two levels. GetValueListNames returns the lists of a
 * profile, GetValueListValues returns the entries of one list, and UpdateValueLists posts edited
 * name and value sets back together in a single body. Reads use ReceivesXml and the save uses
 * SendsXml, and each returns what the server sends.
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
    public static class ValueListRequests
    {
        public static DataSet GetValueListNames(this LegacyWebClient client, int profileID)
        {
            // The profile ID alone is the body.
            return client
                .CreateRequest("lapi/mc/GetValueListNames")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetValueListValues(this LegacyWebClient client, int profileID, int valueListId)
        {
            // Both IDs go in one body as ProfileID and ValueListID.
            return client
                .CreateRequest("lapi/mc/GetValueListValues")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    ProfileID = profileID,
                    ValueListID = valueListId,
                });
        }

        public static bool UpdateValueLists(this LegacyWebClient client, DataSet dsValueLists, DataSet dsValueListValues)
        {
            // Lists and their values are sent in one request rather than two, so the server
            // receives both sets at once; the bool is its reply.
            return client
                .CreateRequest("lapi/mc/UpdateValueLists")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new
                {
                    DsValueLists = dsValueLists,
                    DsValueListValues = dsValueListValues,
                });
        }
    }
}
