using System;
using System.Deployment.Application;
using System.Reflection;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Security;
using System.Net.Security;
using System.IO;
using System.Net;
using Elvetix.Contracts.Services;
using Elvetix.Wcf.Client.Proxies;
using Elvetix.Core;
using Elvetix.Desktop.Core;
using Elvetix.Desktop.Core.Legacy;
using System.Security.Principal;



namespace Elvetix.Wcf.Client
{
#if false // built once, in ZenneRixEnums.cs ({Tcp, Http}: the stored setting values 0 and 1)
    /// <summary>
    /// Unassigned is the default value. The client builders throw ArgumentException for it, except
    /// in the Windows authentication branches, where no client is created at all.
    /// </summary>
    public enum CommunicationProtocol
    {
        Unassigned,
        Tcp,
        Http
    } ;
#endif


    /// <summary>
    /// Static facade over one shared clients manager. Connection settings live in static properties
    /// and are read each time a client is built, so changing them affects only clients created
    /// afterwards.
    /// </summary>
    public static class ZenneRixWcfClient
    {
        private static ZenneRixServiceClientsManager _clientManager;

        /// <summary>
        /// The static constructor wires the handler before any member is used. From then on, every
        /// client the manager asks for is built by ClientManager_InitializeServiceClient from the
        /// current static settings.
        /// </summary>
        static ZenneRixWcfClient()
        {
            _clientManager = new ZenneRixServiceClientsManager();
            _clientManager.InitializeServiceClient += ClientManager_InitializeServiceClient;
        }

        #region properties

        public static string HostName { get; set; }

        public static int Port { get; set; }

        public static string Username { get; set; }

        public static string Password { get; set; }
        public static string AccessToken { get; set; }
        public static string ServerPrincipalName { get; set; }

        public static int ProfileID { get; set; }

        public static ZenneRixAuthenticationType AuthenticationType { get; set; }
        public static CommunicationProtocol Protocol { get; set; }
        public static ZenneRixClientType ClientType { get; set; }
        public static ZenneRixServiceClientsManager ClientManager => _clientManager;
        public static ZenneRixManagementServiceClient Management => _clientManager.ManagementClient;
        public static ZenneRixSpeedConsoleServiceClient SpeedConsole => _clientManager.SpeedConsoleClient;
        public static ZenneRixLoginDataServiceClient LoginData => _clientManager.LoginDataClient;
        public static ZenneRixStreamServiceClient StreamService => _clientManager.StreamServiceClient;
        public static ZenneRixEmailDataServiceClient EmailData => _clientManager.EmailDataClient;
        #endregion

        #region public functions

        /// <summary>
        /// If Close throws, Abort is used so the channel is still released. The other Close methods
        /// below call Close only.
        /// </summary>
        public static void CloseManagementConnection()
        {
            if (_clientManager == null || !_clientManager.IsManagementClientValid)
                return;

            try
            {
                _clientManager.ManagementClient.Close();
            }
            catch (Exception)
            {
                _clientManager.ManagementClient.Abort();
            }
        }

        public static void CloseSpeedConsoleConnection()
        {
            if (_clientManager == null || !_clientManager.IsSpeedConsoleClientValid)
                return;

            _clientManager.SpeedConsoleClient.Close();
        }

        public static void CloseLoginDataConnection()
        {
            if (_clientManager == null || !_clientManager.IsLoginDataClientValid)
                return;
            _clientManager.LoginDataClient.Close();
        }

        public static void CloseEmailDataConnection()
        {
            if (_clientManager == null || !_clientManager.IsEmailDataClientValid)
                return;
            _clientManager.EmailDataClient.Close();
        }

        /// <summary>
        /// After closing every client, the proxy properties are copied back into the static
        /// settings. Clients built afterwards follow the current IntraServiceProxyProperties, which
        /// also resets Protocol to Http.
        /// </summary>
        public static void CloseConnections()
        {
            _clientManager.Close();
            IntraServiceProxyProperties.Instance.SetWcfClientProperties();
        }

        private static void ClientManager_InitializeServiceClient(object sender, InitializeServiceClientEventArgs e)
        {
            // Only the login data branch uses this flag; the other builders set compression
            // themselves.
            const bool bIsCompressed = true;

            if (e.ServiceClientType.Equals(typeof(ZenneRixManagementServiceClient)))
            {
                e.NewServiceClient = InitManagementServiceClient();
                return;
            }

            if (e.ServiceClientType.Equals(typeof(ZenneRixSpeedConsoleServiceClient)))
            {
                e.NewServiceClient = InitSpeedConsoleServiceClient();
                return;
            }

            if (e.ServiceClientType.Equals(typeof(ZenneRixLoginDataServiceClient)))
            {
                // Login data clients use placeholder credentials. An OperationTimeout of MaxValue
                // means calls never time out on the client side.
                var client = GetNewLoginDataClient(HostName, Port, Protocol, bIsCompressed);
                ((ClientBase<IIntraLoginDataService>)client).InnerChannel.OperationTimeout = TimeSpan.MaxValue;
                e.NewServiceClient = client;
                return;
            }

            if (e.ServiceClientType.Equals(typeof(ZenneRixStreamServiceClient)))
            {
                e.NewServiceClient = InitStreamServiceClient();
                return;
            }

            if (e.ServiceClientType.Equals(typeof(ZenneRixEmailDataServiceClient)))
            {
                e.NewServiceClient = GetNewEmailClient();
                return;
            }

            // Every client type the manager may request needs a branch above; any other type ends
            // here.
            throw new ArgumentException("The new service client type of type: " + e.ServiceClientType.FullName + " is not supported.",
                                        "NewServiceClient");
        }

        #endregion

        #region private functions

        /// <summary>
        /// The binding is chosen by AuthenticationType first, then by Protocol. Application logins
        /// send username credentials over TLS (TransportWithMessageCredential). Windows and any
        /// unknown authentication value fall into the Windows branch. There, a protocol other than
        /// Tcp or Http leaves client null, so the timeout lines below throw NullReferenceException
        /// instead of ArgumentException.
        /// </summary>
        private static ClientBase<IIntraManagementService> InitManagementServiceClient()
        {
            const bool bCompressionEnabled = true;
            IIntraManagementService client = null;
            var clientInfo = GetClientIdentityInfo();

            switch (AuthenticationType)
            {
                case ZenneRixAuthenticationType.ZenneRix:

                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            client = ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraManagementService>(HostName, Port, SecurityMode.TransportWithMessageCredential,
                                                                             ProtectionLevel.EncryptAndSign, clientInfo,
                                                                             bCompressionEnabled);
                            break;

                        case CommunicationProtocol.Http:
                            client = ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraManagementService>(CreateHttpsUri(), BasicHttpSecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, bCompressionEnabled);
                            break;

                        default:
                            throw new ArgumentException("The specified communication protocol is not supported: " + Protocol.ToString());
                    }
                    break;
                case ZenneRixAuthenticationType.Windows:
                default:
                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            client = ZenneRixServiceProxyHelper.CreateTcpWindowsClient<IIntraManagementService>(HostName, Port,
                                                                          SecurityMode.Message,
                                                                          ProtectionLevel.EncryptAndSign,
                                                                          clientInfo,
                                                                          bCompressionEnabled);
                            break;
                        case CommunicationProtocol.Http:
                            client = ZenneRixServiceProxyHelper.CreateHttpsWindowsAuthClient<IIntraManagementService>(CreateHttpsUri(), clientInfo, bCompressionEnabled);
                            break;
                    }

                    break;


            }

            // Every helper result must derive from ClientBase, or this cast throws
            // InvalidCastException.
            var processClient = (ClientBase<IIntraManagementService>)client;


            // MaxValue on both binding timeouts and on OperationTimeout removes every client-side
            // time limit, so a call may wait indefinitely.
            processClient.ChannelFactory.Endpoint.Binding.ReceiveTimeout = TimeSpan.MaxValue;
            processClient.ChannelFactory.Endpoint.Binding.SendTimeout = TimeSpan.MaxValue;
            processClient.InnerChannel.OperationTimeout = TimeSpan.MaxValue;
            return processClient;
        }

        private static Uri CreateHttpsUri()
        {
            return CreateHttpsUri(HostName, Port);
        }
        public static Uri CreateHttpsUri(string hostname, int port)
        {
            var uriBuilder = new UriBuilder(hostname)
            {
                Port = port,
                Scheme = Uri.UriSchemeHttps
            };
            return uriBuilder.Uri;
        }

        private static ClientBase<IIntraSpeedConsoleService> InitSpeedConsoleServiceClient()
        {
            const bool bCompressionEnabled = true;
            IIntraSpeedConsoleService client = null;
            var clientInfo = GetClientIdentityInfo();

            switch (AuthenticationType)
            {
                case ZenneRixAuthenticationType.ZenneRix:

                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            client = ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraSpeedConsoleService>(HostName, Port, SecurityMode.TransportWithMessageCredential,
                                                                             ProtectionLevel.EncryptAndSign, clientInfo,
                                                                             bCompressionEnabled);
                            break;

                        case CommunicationProtocol.Http:
                            client = ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraSpeedConsoleService>(CreateHttpsUri(), BasicHttpSecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, bCompressionEnabled);
                            break;

                        default:
                            throw new ArgumentException("The specified communication protocol is not supported: " + Protocol.ToString());
                    }
                    break;
                case ZenneRixAuthenticationType.Windows:
                default:
                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            client = ZenneRixServiceProxyHelper.CreateTcpWindowsClient<IIntraSpeedConsoleService>(HostName, Port,
                                                                          SecurityMode.Message,
                                                                          ProtectionLevel.EncryptAndSign,
                                                                          clientInfo,
                                                                          bCompressionEnabled);
                            break;
                        case CommunicationProtocol.Http:
                            client = ZenneRixServiceProxyHelper.CreateHttpsWindowsAuthClient<IIntraSpeedConsoleService>(CreateHttpsUri(), clientInfo, bCompressionEnabled);
                            break;
                    }

                    break;


            }

            var processClient = (ClientBase<IIntraSpeedConsoleService>)client;


            processClient.ChannelFactory.Endpoint.Binding.ReceiveTimeout = TimeSpan.MaxValue;
            processClient.ChannelFactory.Endpoint.Binding.SendTimeout = TimeSpan.MaxValue;
            processClient.InnerChannel.OperationTimeout = TimeSpan.MaxValue;
            return processClient;
        }

        /// <summary>
        /// Relies on an entry assembly being present; the result is the directory of the
        /// executable, not the file.
        /// </summary>
        public static string GetClientPath()
        {
            var assembly = Assembly.GetEntryAssembly();
            return Path.GetDirectoryName(assembly.Location);
        }

        public static string GetInstanceName()
        {
            if (ApplicationDeployment.IsNetworkDeployed)
            {
                var identity = WindowsIdentity.GetCurrent();
                if (identity != null)
                    return identity.Name;
                return Environment.UserName;
            }
            return GetClientPath();
        }

        /// <summary>
        /// Builds a snapshot of the current static settings. The station name is always the
        /// machine's DNS host name.
        /// </summary>
        public static ZenneRixClientIdentificationInfo GetClientIdentityInfo()
        {
            var path = GetClientPath();
            var instance = GetInstanceName();
            var clientType = ClientType;

            return new ZenneRixClientIdentificationInfo(Username, Password, Dns.GetHostName(), ProfileID, path, instance, AccessToken, clientType,
                ServerPrincipalName);
        }

        private static ClientBase<IIntraStreamService> InitStreamServiceClient()
        {
            // The stream service is the only client here built without compression.
            const bool bCompressionEnabled = false;
            IIntraStreamService client = null;
            var clientInfo = GetClientIdentityInfo();

            switch (AuthenticationType)
            {
                case ZenneRixAuthenticationType.ZenneRix:

                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            client =
                                ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraStreamService>(HostName, Port,
                                                                   SecurityMode.TransportWithMessageCredential,
                                                                   ProtectionLevel.EncryptAndSign, clientInfo,
                                                                   bCompressionEnabled);
                            break;
                        case CommunicationProtocol.Http:
                            client =
                                ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraStreamService>(CreateHttpsUri(),
                                                                     BasicHttpSecurityMode.
                                                                         TransportWithMessageCredential,
                                                                     ProtectionLevel.EncryptAndSign,
                                                                     clientInfo,
                                                                     bCompressionEnabled);
                            break;
                        default:
                            throw new ArgumentException("The specified communication protocol is not supported: " +
                                                        Protocol.ToString());
                    }

                    break;
                case ZenneRixAuthenticationType.Windows:
                default:
                    switch (Protocol)
                    {
                        case CommunicationProtocol.Tcp:
                            // With Windows authentication the stream service uses Transport
                            // security over TCP, where the other services use Message security.
                            client =
                                ZenneRixServiceProxyHelper.CreateTcpWindowsClient<IIntraStreamService>(HostName,
                                                                 Port,
                                                                 SecurityMode.Transport,
                                                                 ProtectionLevel.EncryptAndSign,
                                                                 clientInfo,
                                                                 bCompressionEnabled);
                            break;
                        case CommunicationProtocol.Http:
                            // With Windows authentication over HTTP the stream service uses an
                            // anonymous HTTPS client, not the Windows-auth client the other
                            // services use.
                            client =
                                ZenneRixServiceProxyHelper.CreateBasicHttpsAnonymousClient<IIntraStreamService>(CreateHttpsUri(),
                                                                  BasicHttpSecurityMode.Transport,
                                                                  ProtectionLevel.EncryptAndSign,
                                                                  clientInfo,
                                                                  bCompressionEnabled);
                            break;
                    }
                    break;
            }

            var processClient = (ClientBase<IIntraStreamService>)client;

            processClient.ChannelFactory.Endpoint.Binding.ReceiveTimeout = TimeSpan.MaxValue;
            processClient.ChannelFactory.Endpoint.Binding.SendTimeout = TimeSpan.MaxValue;
            processClient.InnerChannel.OperationTimeout = TimeSpan.MaxValue;

            return processClient;
        }

        /// <summary>
        /// Always uses username credentials, whatever AuthenticationType says. Unlike
        /// CreateEmailClient, it keeps the binding's default timeouts.
        /// </summary>
        private static IIntraEmailDataService GetNewEmailClient()
        {
            IIntraEmailDataService channel = null;
            var clientInfo = GetClientIdentityInfo();

            switch (Protocol)
            {
                case CommunicationProtocol.Tcp:
                    channel = ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraEmailDataService>(HostName, Port, SecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, true);
                    break;
                case CommunicationProtocol.Http:
                    channel = ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraEmailDataService>(CreateHttpsUri(HostName, Port), BasicHttpSecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, true);
                    break;
                default:
                    throw new ArgumentException("Communication Protocol Not Supported for Email Agent: " + Protocol);
            }
            return channel;
        }

        /// <summary>
        /// Station, profile, token and instance come from the current static settings. Only
        /// Username and Password are replaced with fixed placeholders after the info is built.
        /// Unlike the other builders, this one takes host, port and protocol as parameters.
        /// </summary>
        public static IIntraLoginDataService GetNewLoginDataClient(string hostName, int port, CommunicationProtocol protocol, bool bIsCompressed)
        {
            var username = "ANONYMOUS_USERNAME_PLACEHOLDER";
            var password = "ANONYMOUS_PASSWORD_PLACEHOLDER";

            IIntraLoginDataService client = null;


            var clientInfo = GetClientIdentityInfo();
            clientInfo.Username = username;
            clientInfo.Password = password;

            switch (protocol)
            {
                case CommunicationProtocol.Tcp:
                    client = ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraLoginDataService>(hostName,
                                                                     port,
                                                                     SecurityMode.
                                                                         TransportWithMessageCredential,
                                                                     ProtectionLevel.EncryptAndSign,
                                                                     clientInfo,
                                                                     bIsCompressed);
                    break;
                case CommunicationProtocol.Http:
                    client = ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraLoginDataService>(CreateHttpsUri(hostName, port),
                                                                       BasicHttpSecurityMode.
                                                                           TransportWithMessageCredential,
                                                                       ProtectionLevel.EncryptAndSign,
                                                                       clientInfo,
                                                                       bIsCompressed);
                    break;
                default:
                    throw new ArgumentException("The specified communication protocol is not supported: " +
                                                protocol.ToString());
            }

            return client;
        }

        /// <summary>
        /// Any exception is swallowed, including the InvalidCastException raised when a non-null
        /// object is not an ICommunicationObject. A null client is ignored.
        /// </summary>
        public static void CloseClient(object client)
        {
            if (client == null)
                return;

            try
            {
                ((ICommunicationObject)client).Close();
            }
            catch (Exception)
            {
            }
        }

        #endregion

        /// <summary>
        /// Independent of the static settings. The identity uses profile 0, no access token and no
        /// server principal name, with client type EmailAgent, and all client timeouts are removed.
        /// </summary>
        public static IIntraEmailDataService CreateEmailClient(string serverAddress, int port, string username, string password, CommunicationProtocol protocol)
        {
            IIntraEmailDataService channel = null;
            var clientInfo = new ZenneRixClientIdentificationInfo(username, password, Dns.GetHostName(), 0, GetClientPath(), GetInstanceName(), null, ZenneRixClientType.EmailAgent, null);

            switch (protocol)
            {
                case CommunicationProtocol.Tcp:
                    channel = ZenneRixServiceProxyHelper.CreateTcpUsernameClient<IIntraEmailDataService>(serverAddress, port, SecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, true);
                    break;
                case CommunicationProtocol.Http:
                    channel = ZenneRixServiceProxyHelper.CreateBasicHttpsUsernameClient<IIntraEmailDataService>(CreateHttpsUri(serverAddress, port), BasicHttpSecurityMode.TransportWithMessageCredential, ProtectionLevel.EncryptAndSign, clientInfo, true);
                    break;
                default:
                    throw new ArgumentException("Communication Protocol Not Supported for Email Agent: " + protocol);

            }
            var channelClient = (ClientBase<IIntraEmailDataService>)channel;

            channelClient.ChannelFactory.Endpoint.Binding.ReceiveTimeout = TimeSpan.MaxValue;
            channelClient.ChannelFactory.Endpoint.Binding.SendTimeout = TimeSpan.MaxValue;
            channelClient.InnerChannel.OperationTimeout = TimeSpan.MaxValue;

            return channel;
        }
    }
}
