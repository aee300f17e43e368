/*
 * Extension methods on LegacyWebClient for the barcode whitelist: reading it as a DataSet, loading
 * the server's default list, and sending an edited DataSet back.
 */
using System;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class BarcodeWhitelistRequests
    {
        public static DataSet GetBarcodeWhitelist(this LegacyWebClient client, int profileId)
        {
            return client.CreateRequest("lapi/mc/GetBarcodeWhitelist")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static void LoadDefaultBarcodeWhitelist(this LegacyWebClient client, int profileId)
        {
            // The profile id is the whole payload. The result is requested as DataSet without
            // ReceivesXml and is then discarded.
            client.CreateRequest("lapi/mc/LoadDefaultBarcodeWhitelist")
                .UseAuthorization()
                .Post<DataSet>(profileId);
        }

        public static void UpdateBarcodeWhitelist(this LegacyWebClient client, DataSet ds)
        {
            // The DataSet goes out with SendsXml, and Post<Object> discards the response.
            client.CreateRequest("lapi/mc/UpdateBarcodeWhitelist")
                .UseAuthorization()
                .SendsXml()
                .Post<Object>(ds);
        }
    }
}
