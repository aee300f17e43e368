/*
 * Creates WCF client proxies for the contracts keyed in ClientFactories. Each public method
 * configures a NetTcpBinding or BasicHttpBinding for one authentication style, lifts its size
 * limits, optionally wraps it for GZip, and derives the endpoint address from the contract's type
 * name. CreateClient then picks the concrete client by contract type, applies the protection level
 * and attaches the header behavior. Username credentials are set only after the client exists,
 * because ClientCredentials belongs to the client instance.
 */
using System;
using System.Collections.Generic;
using System.Net.Security;
using System.Reflection;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Security;
using Elvetix.Contracts.Services;

namespace Elvetix.Wcf.Client.Proxies
{
    /// <summary>
    /// Builds the client of contract T on one of five bindings. The endpoint is the service's
    /// contract name (without the leading I) under the server address, and every client stamps
    /// the identity headers through ZenneRixAuthHeadersInjector.
    /// </summary>
    public static class ZenneRixServiceProxyHelper
    {
        /// <summary>
        /// Maps each contract interface to the constructor of its concrete client, so CreateClient
        /// can build one from typeof(T) alone. A contract missing from this table makes every
        /// Create method throw ArgumentException.
        /// </summary>
        private static readonly Dictionary<Type, Func<Binding, EndpointAddress, ICommunicationObject>> ClientFactories =
            new Dictionary<Type, Func<Binding, EndpointAddress, ICommunicationObject>>
            {
                { typeof(IIntraManagementService), (b, a) => new ZenneRixManagementServiceClient(b, a) },
                { typeof(IIntraSpeedConsoleService), (b, a) => new ZenneRixSpeedConsoleServiceClient(b, a) },
                { typeof(IIntraLoginDataService), (b, a) => new ZenneRixLoginDataServiceClient(b, a) },
                { typeof(IIntraStreamService), (b, a) => new ZenneRixStreamServiceClient(b, a) },
                { typeof(IIntraEmailDataService), (b, a) => new ZenneRixEmailDataServiceClient(b, a) },
                { typeof(IIntraKioskPrintAgentService), (b, a) => new ZenneRixKioskPrintAgentClient(b, a) },
            };

        /// <summary>
        /// Username credentials over TCP; the password field carries the access token once there is
        /// one.
        /// </summary>
        public static T CreateTcpUsernameClient<T>(string hostName, int port, SecurityMode securityMode, ProtectionLevel protectionLevel,
                                                   ZenneRixClientIdentificationInfo clientInfo, bool bCompressionEnabled)
            where T : class
        {
            var binding = new NetTcpBinding(securityMode);
            // Transport protection takes effect only when securityMode includes transport
            // security, and message credentials only when it includes message security. Both are
            // set so that either mode the caller passes is covered.
            binding.Security.Transport.ProtectionLevel = protectionLevel;
            binding.Security.Message.ClientCredentialType = MessageCredentialType.UserName;
            SetMaxSizes(binding);

            // The address carries no SPN here because username authentication does not need a
            // Windows service identity.
            var client = CreateClient<T>(Compress(binding, bCompressionEnabled), CreateTcpAddress<T>(hostName, port, null), protectionLevel, clientInfo);
            SetUsername(client, clientInfo);
            // The double cast through object is needed because the compiler has no direct
            // conversion from ClientBase<T> to T. It succeeds only if the concrete client
            // implements T.
            return (T)(object)client;
        }

        public static T CreateBasicHttpsUsernameClient<T>(Uri uri, BasicHttpSecurityMode securityMode, ProtectionLevel protectionLevel,
                                                          ZenneRixClientIdentificationInfo clientInfo, bool bCompressionEnabled)
            where T : class
        {
            var binding = new BasicHttpBinding(securityMode);
            binding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName;
            SetMaxSizes(binding);

            var client = CreateClient<T>(Compress(binding, bCompressionEnabled), CreateHttpAddress<T>(uri, null), protectionLevel, clientInfo);
            SetUsername(client, clientInfo);
            return (T)(object)client;
        }

        /// <summary>
        /// The Windows identity of the process; ServerPrincipalName, when set, names the service's
        /// SPN.
        /// </summary>
        public static T CreateTcpWindowsClient<T>(string hostName, int port, SecurityMode securityMode, ProtectionLevel protectionLevel,
                                                  ZenneRixClientIdentificationInfo clientInfo, bool bCompressionEnabled)
            where T : class
        {
            var binding = new NetTcpBinding(securityMode);
            binding.Security.Transport.ClientCredentialType = TcpClientCredentialType.Windows;
            binding.Security.Transport.ProtectionLevel = protectionLevel;
            binding.Security.Message.ClientCredentialType = MessageCredentialType.Windows;
            SetMaxSizes(binding);

            // ServerPrincipalName becomes the endpoint identity, so Windows authentication can
            // check the service against that SPN. A null or empty value leaves the address without
            // an identity.
            var client = CreateClient<T>(Compress(binding, bCompressionEnabled), CreateTcpAddress<T>(hostName, port, clientInfo.ServerPrincipalName), protectionLevel, clientInfo);
            return (T)(object)client;
        }

        public static T CreateHttpsWindowsAuthClient<T>(Uri uri, ZenneRixClientIdentificationInfo clientInfo, bool bCompressionEnabled)
            where T : class
        {
            var binding = new BasicHttpBinding(BasicHttpSecurityMode.Transport);
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Windows;
            SetMaxSizes(binding);

            // The protection level is fixed at EncryptAndSign because this binding always uses
            // Transport security.
            var client = CreateClient<T>(Compress(binding, bCompressionEnabled), CreateHttpAddress<T>(uri, clientInfo.ServerPrincipalName), ProtectionLevel.EncryptAndSign, clientInfo);
            return (T)(object)client;
        }

        public static T CreateBasicHttpsAnonymousClient<T>(Uri uri, BasicHttpSecurityMode securityMode, ProtectionLevel protectionLevel,
                                                           ZenneRixClientIdentificationInfo clientInfo, bool bCompressionEnabled)
            where T : class
        {
            var binding = new BasicHttpBinding(securityMode);
            // No client credential is sent. Any protection comes only from securityMode and
            // protectionLevel.
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None;
            SetMaxSizes(binding);

            var client = CreateClient<T>(Compress(binding, bCompressionEnabled), CreateHttpAddress<T>(uri, null), protectionLevel, clientInfo);
            return (T)(object)client;
        }

        private static ClientBase<T> CreateClient<T>(Binding binding, EndpointAddress address, ProtectionLevel protectionLevel,
                                                     ZenneRixClientIdentificationInfo clientInfo)
            where T : class
        {
            Func<Binding, EndpointAddress, ICommunicationObject> factory;
            if (!ClientFactories.TryGetValue(typeof(T), out factory))
                throw new ArgumentException("No service client exists for contract " + typeof(T).FullName);

            // The factory returns ICommunicationObject, so the result is cast back to
            // ClientBase<T> to reach Endpoint and ClientCredentials.
            var client = (ClientBase<T>)factory(binding, address);
            var endpoint = client.Endpoint;
            // Setting the contract's ProtectionLevel applies that level to every operation of the
            // contract on this endpoint.
            endpoint.Contract.ProtectionLevel = protectionLevel;

            var clientVersion = Assembly.GetEntryAssembly()?.GetName().Version.ToString();
            endpoint.EndpointBehaviors.Add(new ZenneRixAuthHeadersInjector(clientInfo.ProfileId, clientInfo.StationName, clientVersion,
                                                                          clientInfo.Filepath, clientInfo.InstanceName, clientInfo.AccessToken,
                                                                          clientInfo.ClientType));
            return client;
        }

        private static void SetUsername<T>(ClientBase<T> client, ZenneRixClientIdentificationInfo clientInfo)
            where T : class
        {
            client.ClientCredentials.UserName.UserName = clientInfo.Username;
            client.ClientCredentials.UserName.Password = clientInfo.Password;
        }

        private static EndpointAddress CreateTcpAddress<T>(string hostName, int port, string spn)
        {
            var uri = new UriBuilder("net.tcp", hostName, port, ServiceName<T>()).Uri;
            return CreateAddress(uri, spn);
        }

        private static EndpointAddress CreateHttpAddress<T>(Uri baseUri, string spn)
        {
            return CreateAddress(new Uri(baseUri, ServiceName<T>()), spn);
        }

        private static EndpointAddress CreateAddress(Uri uri, string spn)
        {
            if (string.IsNullOrEmpty(spn))
                return new EndpointAddress(uri);
            return new EndpointAddress(uri, EndpointIdentity.CreateSpnIdentity(spn));
        }

        private static string ServiceName<T>()
        {
            var name = typeof(T).Name;
            return name.StartsWith("I") ? name.Substring(1) : name;
        }

        private static void SetMaxSizes(NetTcpBinding binding)
        {
            // MaxBufferSize is set to the same value because buffered transfer mode requires it to
            // equal MaxReceivedMessageSize. ReaderQuotas.Max lifts the XML reader's string, array
            // and depth limits.
            binding.MaxReceivedMessageSize = int.MaxValue;
            binding.MaxBufferSize = int.MaxValue;
            binding.ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max;
        }

        /// <summary>
        /// This is a separate overload because these size properties are declared on each binding
        /// class, not on the Binding base.
        /// </summary>
        private static void SetMaxSizes(BasicHttpBinding binding)
        {
            binding.MaxReceivedMessageSize = int.MaxValue;
            binding.MaxBufferSize = int.MaxValue;
            binding.ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max;
        }

        /// <summary>
        /// Compression applies to the binary encoder (TCP); the HTTP bindings send text and stay as
        /// they are.
        /// </summary>
        private static Binding Compress(Binding binding, bool bCompressionEnabled)
        {
            if (!bCompressionEnabled)
                return binding;

            // Wrapping the binding copies its configured elements into a CustomBinding whose
            // encoder element can then be changed.
            var custom = new CustomBinding(binding);
            var encoder = custom.Elements.Find<BinaryMessageEncodingBindingElement>();
            // The BasicHttpBinding variants use a text encoder, so no binary encoder is found. The
            // original binding is then returned unwrapped, and the CustomBinding is discarded.
            if (encoder == null)
                return binding;
            encoder.CompressionFormat = CompressionFormat.GZip;
            return custom;
        }
    }
}
