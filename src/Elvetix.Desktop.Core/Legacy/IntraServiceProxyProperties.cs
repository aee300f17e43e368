using Elvetix.Core;
using Newtonsoft.Json;
using System;
using System.Net;
using System.Reflection;

namespace Elvetix.Desktop.Core.Legacy
{
    public class IntraServiceProxyProperties : ICloneable
    {
        public IntraServiceProxyProperties()
        {
            // Throws when there is no managed entry assembly, since GetEntryAssembly then returns
            // null.
            ClientVersion = Assembly.GetEntryAssembly().GetName().Version.ToString();
            ClientName = Dns.GetHostName();
        }

        public string ServerName { get; set; }

        /// <summary>
        /// Recomputed on every read, so changing ServerName or ServerPort takes effect at once.
        /// </summary>
        public Uri ServerUrl => GetServerUrl(ServerName, ServerPort);

        public int? ServerPort { get; set; }

        public string Username { get; set; }

        public string Password { get; set; }

        public string AccessToken { get; set; }

        /// <summary>
        /// Shared default settings; the setter lets callers swap in a whole new instance, such as a
        /// clone.
        /// </summary>
        public static IntraServiceProxyProperties Instance { get; set; } = new IntraServiceProxyProperties();

        public string AppInstanceName { get; set; }

        public ZenneRixClientType ClientType { get; set; }

        public string ClientName { get; set; }

        public string ClientVersion { get; set; }

        public string ServerPrincipalName { get; set; }

        public int? ProfileID { get; set; }

        public bool UseWindowsAuthentication { get; set; }

        /// <summary>
        /// Builds a URI appropriate for this configuration.  
        /// Supports full server URLs and bare server names (with a fallback to SSL/443), and overriding the port.
        /// </summary>
        public static Uri GetServerUrl(string serverName, int? port)
        {
            string serverUrlText = serverName;
            if (serverUrlText.StartsWith("https://", StringComparison.OrdinalIgnoreCase))
                serverUrlText = serverUrlText.Substring("https://".Length);
            else if (serverUrlText.StartsWith("http://", StringComparison.OrdinalIgnoreCase))
                serverUrlText = serverUrlText.Substring("http://".Length);

            // Fallback to HTTPS.
            serverUrlText = "https://" + serverUrlText;

            var uriBuilder = new UriBuilder(serverUrlText);
            if (port != null)
                uriBuilder.Port = port.Value;

            return uriBuilder.Uri;
        }

        /// <summary>
        /// Makes a deep clone of the connection details without relying on native/unmanaged code.
        /// </summary>
        public object Clone()
        {
            // Round-trip via JSON.
            string serialized = JsonConvert.SerializeObject(this);
            // ServerUrl is read-only and only serialized, so the copy recomputes it from
            // ServerName and ServerPort.
            return JsonConvert.DeserializeObject<IntraServiceProxyProperties>(serialized);
        }
    }
}
