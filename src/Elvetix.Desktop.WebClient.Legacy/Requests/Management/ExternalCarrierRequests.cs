/*
 * Extension methods on LegacyWebClient for external carriers: reading the carrier DataSet, loading
 * default carrier service relationships for a profile, and sending edited carriers back.
 */
using System;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ExternalCarrierRequests
    {
        public static DataSet GetCarriers(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetCarriers")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static void LoadDefaultCarrierServiceRelationships(this LegacyWebClient client, int profileID)
        {
            // The profile id is the whole payload, and Post<Object> discards the reply.
            client.CreateRequest("lapi/mc/LoadDefaultCarrierServiceRelationships")
                .UseAuthorization()
                .Post<Object>(profileID);
        }

        public static bool UpdateCarriers(this LegacyWebClient client, DataSet ds)
        {
            // Sends the DataSet as XML and returns the server's bool result.
            return client.CreateRequest("lapi/mc/UpdateCarriers")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
