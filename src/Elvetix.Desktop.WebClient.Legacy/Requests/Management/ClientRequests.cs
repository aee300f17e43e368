/*
 * Extension methods on LegacyWebClient for client records, client configuration and client process
 * settings, each built as an authorized request to one lapi/mc endpoint. Every method here that
 * returns a DataSet chains ReceivesXml, and every method that passes a DataSet chains SendsXml.
 * The other calls pass a typed argument or an anonymous object, whose property names are taken
 * from the parameter names as spelled.
 */
using System;
using System.Data;
using Elvetix.Contracts.Data.Clients;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ClientRequests
    {
        public static int AddClient(this LegacyWebClient client, AddClientArgs addClientArgs)
        {
            // Passes the AddClientArgs object as the payload and expects the new client's integer
            // id back.
            return client.CreateRequest("lapi/mc/AddClient")
                .UseAuthorization()
                .Post<int>(addClientArgs);
        }

        public static void CopyClientConfiguration(this LegacyWebClient client, int destClientId, int srcClientId)
        {
            // Both ids go in one anonymous object named destClientId and srcClientId, so renaming
            // either parameter renames its property.
            client.CreateRequest("lapi/mc/CopyClientConfiguration")
                .UseAuthorization()
                .Post<Object>(new{ destClientId, srcClientId });
        }

        public static void CopyClientProcess(this LegacyWebClient client, int[] clientProcessIdsToCopy, int[] dstClientIds)
        {
            client.CreateRequest("lapi/mc/CopyClientProcess")
                .UseAuthorization()
                .Post<Object>(new { clientProcessIdToCopy = clientProcessIdsToCopy, dstClientIds });
        }

        public static DataSet GetClientConfig(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetClientConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetClients(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetClients")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetClientProcessConfig(this LegacyWebClient client, int profileId)
        {
            return client.CreateRequest("lapi/mc/GetClientProcessConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static DataSet GetDefaultDesktopClientConfig(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetDefaultDesktopClientConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static UnauthorizedClient[] GetUnauthorizedClients(this LegacyWebClient client, int profileID, int clientType)
        {
            // Unlike the DataSet reads in this file, no ReceivesXml is chained here, and the reply
            // is asked for as an UnauthorizedClient array.
            return client.CreateRequest("lapi/mc/GetUnauthorizedClients")
                .UseAuthorization()
                .Post<UnauthorizedClient[]>(new { profileID, clientType });
        }

        public static bool UpdateClientConfig(this LegacyWebClient client, DataSet dsClientConfig)
        {
            // Returns the bool result of the update request.
            return client.CreateRequest("lapi/mc/UpdateClientConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsClientConfig);
        }

        public static void UpdateClientProcessConfig(this LegacyWebClient client, DataSet dsClientProcessConfig)
        {
            client.CreateRequest("lapi/mc/UpdateClientProcessConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<Object>(dsClientProcessConfig);
        }

        public static bool UpdateClients(this LegacyWebClient client, DataSet dsClientList)
        {
            return client.CreateRequest("lapi/mc/UpdateClients")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsClientList);
        }
    }
}
