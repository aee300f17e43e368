/*
 * Extension methods on LegacyWebClient that read all flags for a profile as a DataSet and send an
 * edited flag DataSet back with SendsXml.
 */
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class FlagRequests
    {
        public static DataSet GetAllFlags(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetAllFlags")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static bool UpdateFlags(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateFlags")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
