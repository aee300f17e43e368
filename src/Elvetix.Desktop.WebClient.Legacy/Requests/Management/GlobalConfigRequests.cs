/*
 * Wraps four authorized calls on the global settings as extension methods on the legacy client.
 * The two reads post no body and return a DataSet. The two writes send a DataSet. Each method goes
 * through CreateRequest and UseAuthorization. It then chains ReceivesXml for a read or SendsXml
 * for a write before Post.
 */
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class GlobalConfigRequests
    {
        public static DataSet GetGlobalConfig(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/GetGlobalConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(null);
        }

        public static DataSet GetClientGlobalConfig(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/GetClientGlobalConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(null);
        }

        /// <summary>
        /// Posts with object as the result type, so whatever the call returns is dropped. Unlike
        /// UpdateGlobalConfig, the caller gets no success flag back.
        /// </summary>
        public static void UpdateClientGlobalConfig(this LegacyWebClient client, DataSet ds)
        {
            client.CreateRequest("lapi/mc/UpdateClientGlobalConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(ds);
        }

        public static bool UpdateGlobalConfig(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateGlobalConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
