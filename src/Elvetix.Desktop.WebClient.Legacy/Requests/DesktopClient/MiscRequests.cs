/*
 * Extension methods on LegacyWebClient that each build a request to a fixed lapi/dc path, call
 * UseAuthorization and post one body, returning the reply typed by Post's type argument. Calls
 * with several values wrap them in an anonymous object, so each property takes its parameter's
 * name, and renaming a parameter renames that property in the posted object. The URL getters post
 * null, the settings DataSet is posted with SendsXml, and the client data reply is read with
 * ReceivesXml.
 */
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.PurchaseOrders;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class MiscRequests
    {
        public static bool AddCustomCarrier(this LegacyWebClient client, string carrierCode, string carrierName)
        {
            return client
                    .CreateRequest("lapi/dc/AddCustomCarrier")
                    .UseAuthorization()
                    .Post<bool>(new { carrierCode, carrierName });
        }

        public static ElriNorData GetDesktopClientData(this LegacyWebClient client, ElriNorDataParts getData)
        {
            return client
                    .CreateRequest("lapi/dc/GetDesktopClientData")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<ElriNorData>(getData);
        }

        public static ElvetixValueListItem[] GetElvetixListValues(this LegacyWebClient client, ElvetixValueListType listType, object paramValue)
        {
            return client
                    .CreateRequest("lapi/dc/GetElvetixListValues")
                    .UseAuthorization()
                    .Post<ElvetixValueListItem[]>(new { listType, paramValue });
        }

        /// <summary>
        /// Posts null, so the request carries no argument. The returned string is passed back
        /// without checks.
        /// </summary>
        public static string GetManagementConsoleClickOnceUrl(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/dc/GetManagementConsoleClickOnceUrl")
                .UseAuthorization()
                .Post<string>(null);
        }

        public static string GetWebReportsUrl(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/dc/GetWebReportsUrl")
                .UseAuthorization()
                .Post<string>(null);
        }

        public static string GetWebUrl(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/dc/GetWebUrl")
                .UseAuthorization()
                .Post<string>(null);
        }

        /// <summary>
        /// SendsXml sets this DataSet body apart from the other calls here, which post without a
        /// format call. The bool reply is read without ReceivesXml.
        /// </summary>
        public static bool UpdateClientConfig(this LegacyWebClient client, DataSet dsSettings)
        {
            return client
                    .CreateRequest("lapi/dc/UpdateClientConfig")
                    .UseAuthorization()
                    .SendsXml()
                    .Post<bool>(dsSettings);
        }
    }
}
