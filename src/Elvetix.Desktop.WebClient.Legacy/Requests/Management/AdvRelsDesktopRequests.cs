/*
 * Extension methods on LegacyWebClient that read and update the desktop advanced relationship
 * DataSet through authorized lapi/mc requests.
 */
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class AdvRelsDesktopRequests
    {
        public static DataSet GetAdvancedRelationshipsDesktop(this LegacyWebClient client, int profileID)
        {
            // Takes the profile id as the whole payload and asks for an XML response to fill the
            // DataSet.
            return client.CreateRequest("lapi/mc/GetAdvancedRelationshipsDesktop")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static bool UpdateAdvancedRelationshipsDesktop(this LegacyWebClient client, DataSet dsAdvRelsDesktop)
        {
            // Sends the DataSet with SendsXml.
            return client.CreateRequest("lapi/mc/UpdateAdvancedRelationshipsDesktop")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsAdvRelsDesktop);
        }
    }
}
