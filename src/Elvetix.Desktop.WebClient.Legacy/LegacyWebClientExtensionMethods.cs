/*
 * Copies proxy settings onto request properties, either into a new instance or into the shared
 * Default instance that clients and requests read when they are used. The copy always sets
 * IntraAuth as the authentication type, maps AppInstanceName to AppInstanceId, and leaves Timeout
 * untouched. ServerUrl is read first through ToString, so a null ServerUrl throws
 * NullReferenceException before any field is copied.
 */
using Elvetix.Desktop.Core.Legacy;

namespace Elvetix.Desktop.WebClient.Legacy
{
    public static class LegacyWebClientExtensionMethods
    {
        public static IntraRequestProperties ToIntraWebRequestProperties(this IntraServiceProxyProperties serviceProxyProperties)
        {
            var properties = new IntraRequestProperties();
            SetIntraWebRequestProperties(serviceProxyProperties, properties);

            return properties;
        }

        public static void SetDefaultElvetixWebRequestProperties(this IntraServiceProxyProperties serviceProxyProperties)
        {
            // Mutates Default in place, so every client and request still holding that object sees
            // the new values.
            SetIntraWebRequestProperties(serviceProxyProperties, IntraRequestProperties.Default);
        }

        public static void SetIntraWebRequestProperties(this IntraServiceProxyProperties serviceProxyProperties, IntraRequestProperties properties)
        {
            properties.ServerUrl = serviceProxyProperties.ServerUrl.ToString();
            properties.Username = serviceProxyProperties.Username;
            properties.Password = serviceProxyProperties.Password;

            properties.ClientVersion = serviceProxyProperties.ClientVersion;
            properties.ClientName = serviceProxyProperties.ClientName;
            properties.AuthType = AuthenticationType.IntraAuth;
            properties.ClientType = serviceProxyProperties.ClientType;
            properties.AccessToken = serviceProxyProperties.AccessToken;
            properties.AppInstanceId = serviceProxyProperties.AppInstanceName;
            properties.ProfileId = serviceProxyProperties.ProfileID;
        }
    }
}
