/*
 * Wraps authorized calls about client apps. They cover user authentication from client info,
 * listing and revoking app instances, a client's device details, and image data for a profile.
 * Each method chains UseAuthorization before Post. Only GetAppInstances adds ReceivesXml, and it
 * is the only one that returns a DataSet.
 */
using System.Data;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Clients;
using Elvetix.Contracts.Security;
using Elvetix.Core;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ManagementClientRequests
    {
        /// <summary>
        /// Holds the prefix that each path literal in this class spells out in full. The methods do
        /// not build their paths from it, so changing it alone leaves the requests as they are.
        /// </summary>
        public const string BASE_PATH = "lapi/mc";

        public static ZenneRixUserPrincipal AuthenticateUser(this LegacyWebClient client, ZenneRixClientInfo clientInfo)
        {
            return client.CreateRequest("lapi/mc/AuthenticateUser")
                .UseAuthorization()
                .Post<ZenneRixUserPrincipal>(clientInfo);
        }

        /// <summary>
        /// The client name and the app type enum go in one body as ClientName and AppType. How the
        /// enum is written depends on Post.
        /// </summary>
        public static DataSet GetAppInstances(this LegacyWebClient client, string clientName, ZenneRixClientType appType)
        {
            return client.CreateRequest("lapi/mc/GetAppInstances")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { ClientName = clientName, AppType = appType });
        }

        public static ClientDeviceDetails GetClientDetails(this LegacyWebClient client, string clientName)
        {
            return client.CreateRequest("lapi/mc/GetClientDetails")
                .UseAuthorization()
                .Post<ClientDeviceDetails>(clientName);
        }

        /// <summary>
        /// Posts the bare instance ID and drops the object result, so the caller gets no
        /// confirmation back.
        /// </summary>
        public static void RevokeAppAuthentication(this LegacyWebClient client, int appInstanceId)
        {
            client.CreateRequest("lapi/mc/RevokeAppAuthentication")
                .UseAuthorization()
                .Post<object>(appInstanceId);
        }

        /// <summary>
        /// The body key for the profile is ProfileId. The collection's key is imagesToReturn, taken
        /// from the parameter name. The result has the same collection type as the request.
        /// </summary>
        public static ElvetixImageDataCollection GetImageData(
            this LegacyWebClient client,
            int profileId,
            ElvetixImageDataCollection imagesToReturn)
        {
            return client.CreateRequest("lapi/mc/GetImageData")
                .UseAuthorization()
                .Post<ElvetixImageDataCollection>(new {ProfileId = profileId, imagesToReturn});
        }
    }
}
