/*
 * Posts recipient data to four authorized lapi/dc paths. Records go as the whole body, and both
 * DataSet replies are read with ReceivesXml.
 */
using Elvetix.Contracts.Data.Recipient;
using System.Collections.Generic;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class RecipientRequests
    {
        /// <summary>
        /// Errors are not translated here. ElvetixDesktopWebClient.AddRecipient turns a 409 from
        /// this call into a duplicate-recipient fault.
        /// </summary>
        public static AddNewRecipientReturn AddRecipient(this LegacyWebClient client, RecipientRecord recipient)
        {
            return client
                    .CreateRequest("lapi/dc/AddRecipient")
                    .UseAuthorization()
                    .Post<AddNewRecipientReturn>(recipient);
        }

        /// <summary>
        /// customRecipViewConfigSetId and queryParameters travel together in one anonymous object,
        /// so their property names come from these parameter names.
        /// </summary>
        public static DataSet GetCustomRepientViewData(this LegacyWebClient client, int customRecipViewConfigSetId, Dictionary<string, string> queryParameters)
        {
            return client
                    .CreateRequest("lapi/dc/GetCustomRepientViewData")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<DataSet>(new { customRecipViewConfigSetId, queryParameters });
        }

        /// <summary>
        /// The filter clause array is the body itself and is not wrapped in an object.
        /// </summary>
        public static DataSet GetFilteredRecipients(this LegacyWebClient client, RecipientFilterClause[] recipientFilter)
        {
            return client
                    .CreateRequest("lapi/dc/GetFilteredRecipients")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<DataSet>(recipientFilter);
        }

        public static bool UpdateCustomRecipient(this LegacyWebClient client, RecipientRecord recipient)
        {
            return client
                    .CreateRequest("lapi/dc/UpdateCustomRecipient")
                    .UseAuthorization()
                    .Post<bool>(recipient);
        }
    }
}
