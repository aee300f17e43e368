/*
 * Reads and saves two mobile-specific tables for a profile over lapi/mc: advanced relationships
 * and labels. Each table has a get that posts the profile ID and returns a DataSet via
 * ReceivesXml. Each also has an update that posts the edited DataSet via SendsXml and returns the
 * server's bool; the updates carry no profile ID of their own.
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
    public static class WinMoRequests
    {
        public static DataSet GetAdvancedRelationshipsMobile(this LegacyWebClient client, int profileID)
        {
            // Separate from AdvRelRequests.GetAdvancedRelationships, which calls lapi/dc and takes
            // no profile ID.
            return client
                .CreateRequest("lapi/mc/GetAdvancedRelationshipsMobile")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }
        
        public static bool UpdateAdvancedRelationshipsMobile(this LegacyWebClient client, DataSet dsAdvRelsMobile)
        {
            // The edited DataSet is the whole body.
            return client
                .CreateRequest("lapi/mc/UpdateAdvancedRelationshipsMobile")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsAdvRelsMobile);
        }

        public static DataSet GetMobileLabels(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetMobileLabels")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static bool UpdateMobileLabels(this LegacyWebClient client, DataSet dsMobileLabels)
        {
            // Posts the DataSet as the whole body, as UpdateAdvancedRelationshipsMobile does.
            return client
                .CreateRequest("lapi/mc/UpdateMobileLabels")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsMobileLabels);
        }
   }
}
