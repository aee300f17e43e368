/*
 * Wraps two authorized reads for mobile, and both chain ReceivesXml and return a DataSet. The
 * first is a delivery data preview built from a configuration set and query parameters. The second
 * is a paged sync history, which writes a caller's total from a response header after Post
 * returns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Elvetix.Core.ConfigurationSets.MobileDelivery;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class MobileRequests
    {
        /// <summary>
        /// The anonymous body uses the lowercase keys properties and queryParameters, unlike the
        /// PascalCase keys in GetMobileSyncHistory. The keys are sent exactly as written.
        /// </summary>
        public static DataSet GetMobileDeliveryDataPreview(
            this LegacyWebClient client,
            DeliveryConfigurationSet properties, 
            Dictionary<string, object> queryParameters)
        {
            return client.CreateRequest("lapi/mc/GetMobileDeliveryDataPreview")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    properties = properties,
                    queryParameters = queryParameters
                });
        }

        /// <summary>
        /// Same paging pattern as GetApplicationErrors. The total comes from the
        /// X-BRIVOBEX-TotalNumItems header and is left unchanged when that header is missing.
        /// </summary>
        public static DataSet GetMobileSyncHistory(
            this LegacyWebClient client,
            string clientName,
            int startIndex,
            int maxNumRecords,
            ref int totalNumRecords)
        {
            // The request is held in a variable so its response headers can still be read once
            // Post has returned.
            var request = client.CreateRequest("lapi/mc/GetMobileSyncHistory")
                .UseAuthorization()
                .ReceivesXml();

            // clientName is sent under the key ClientId, while GetApplicationErrors sends a client
            // name as ClientName. The key here is what the body carries.
            DataSet ds = request.Post<DataSet>(
                new
                {
                    ClientId = clientName,
                    StartIndex = startIndex,
                    MaxNumRecords = maxNumRecords
                }
            );

            var headers = request.LastResponseHeaders;
            if (headers.ContainsKey("X-BRIVOBEX-TotalNumItems"))
            {
                // A header value of "40" sets totalNumRecords to 40. A null first value from
                // FirstOrDefault becomes 0 through Convert.ToInt32.
                totalNumRecords = Convert.ToInt32(headers["X-BRIVOBEX-TotalNumItems"].FirstOrDefault());
            }

            return ds;
        }

        internal class GetMobileSyncHistoryDto
        {
            public DataSet Data { get; set; }
            public int TotalNumRecords { get; set; }
        }
    }
}
