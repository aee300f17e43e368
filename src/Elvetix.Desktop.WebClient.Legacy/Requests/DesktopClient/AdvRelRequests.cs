/*
 * Wraps two lapi/dc endpoints for advanced relationships as extension methods on LegacyWebClient.
 * Each one builds a request for its path, applies UseAuthorization and ReceivesXml, then posts a
 * body and returns the server's reply read as a DataSet. The two calls share no state and need no
 * order between them.
 */
using System.Data;
using System.Collections.Generic;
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
    public static class AdvRelRequests
    {
        public static DataSet GetAdvancedRelationships(this LegacyWebClient client)
        {
            // Posts a null body, so the endpoint path alone decides what comes back.
            return client
                .CreateRequest("lapi/dc/GetAdvancedRelationships")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(null);
        }

        public static DataSet ProcessServerSideAdvRelAction(this LegacyWebClient client, int actionId, Dictionary<string, string> hshVarValues)
        {
            // The action ID and the variable-value map go together in one anonymous object whose
            // property names, ActionID and HshVarValues, become the body's fields. An empty
            // dictionary is sent as it is, with no check here.
            return client
                .CreateRequest("lapi/dc/ProcessServerSideAdvRelAction")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    ActionID = actionId,
                    HshVarValues = hshVarValues,
                });
        }
    }
}
