/*
 * Holds the identity a service client presents: credentials, station, profile, path, instance
 * name, access token, client type and server principal name. GetClientIdentityInfo and
 * CreateEmailClient build it, and the proxy helpers receive it when a client is created.
 */
using Elvetix.Contracts;
using Elvetix.Core;

namespace Elvetix.Wcf.Client.Proxies
{
    public class ZenneRixClientIdentificationInfo
    {
        public ZenneRixClientIdentificationInfo(string username, string password, string stationName, int profileID, string filepath, string instanceName, string accessToken, ZenneRixClientType clientType, string serverPrincipalName)
        {
            this.Username = username;
            this.Password = password;
            this.StationName = stationName;
            this.ProfileId = profileID;
            this.Filepath = filepath;
            this.InstanceName = instanceName;
            this.AccessToken = accessToken;
            this.ClientType = clientType;
            this.ServerPrincipalName = serverPrincipalName;
        }

        /// <summary>
        /// Username and Password have public setters so that a built instance can take new
        /// credentials; the login data builder replaces both with placeholders after construction.
        /// Every other property is fixed once constructed.
        /// </summary>
        public string Username { get; set; }
        public string Password { get; set; }
        public string Filepath { get; private set; }
        public string InstanceName { get; private set; }
        public string StationName { get; private set; }
        public int ProfileId { get; private set; }
        public string AccessToken { get; private set; }
        public ZenneRixClientType ClientType { get; private set; }
        public string ServerPrincipalName { get; private set; }
    }
}
