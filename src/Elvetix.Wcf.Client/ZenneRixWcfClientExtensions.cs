/*
 * Copies an IntraServiceProxyProperties instance into the static connection settings of
 * ZenneRixWcfClient. Only clients built after the call use the new values.
 */
using Elvetix.Desktop.Core;
using Elvetix.Desktop.Core.Legacy;


namespace Elvetix.Wcf.Client
{
    public static class ZenneRixWcfClientExtensions
    {
        public static void SetWcfClientProperties(this IntraServiceProxyProperties proxyProperties)
        {
            ZenneRixWcfClient.HostName = proxyProperties.ServerName;
            // A null port or profile becomes 0 through GetValueOrDefault.
            ZenneRixWcfClient.Port = proxyProperties.ServerPort.GetValueOrDefault();
            ZenneRixWcfClient.Username = proxyProperties.Username;
            // A non-empty access token is sent as both the password and the token. Otherwise the
            // stored password is used, and AccessToken keeps whatever value it had before.
            if (!string.IsNullOrEmpty(proxyProperties.AccessToken))
            {
                ZenneRixWcfClient.Password = proxyProperties.AccessToken;
                ZenneRixWcfClient.AccessToken = proxyProperties.AccessToken;
            }
            else
            {
                ZenneRixWcfClient.Password = proxyProperties.Password;
            }

            ZenneRixWcfClient.ProfileID = proxyProperties.ProfileID.GetValueOrDefault();

            // Defaults to application logins, and switches to Windows only when the flag is set.
            ZenneRixWcfClient.AuthenticationType = ZenneRixAuthenticationType.ZenneRix;
            if (proxyProperties.UseWindowsAuthentication)
            {
                ZenneRixWcfClient.AuthenticationType = ZenneRixAuthenticationType.Windows;
            }

            // Protocol is always set to Http, whatever its previous value.
            ZenneRixWcfClient.Protocol = CommunicationProtocol.Http;
            ZenneRixWcfClient.ClientType = proxyProperties.ClientType;
            ZenneRixWcfClient.ServerPrincipalName = proxyProperties.ServerPrincipalName;
        }
    }
}
