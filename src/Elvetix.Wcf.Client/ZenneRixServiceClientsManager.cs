/*
 * Keeps one WCF client per service proxy type, built only when needed. Each property passes its
 * backing field by reference to GetClient. GetClient returns the held client while it is usable.
 * Otherwise it releases the client, raises InitializeServiceClient so a handler can supply a
 * replacement, and sets that replacement's Owner to this manager. Release closes or aborts a
 * client and nulls the field it came from. Close, ResetClient and GetClient all go through
 * Release, so the six fields are the only state they share.
 */
using System;
using System.ServiceModel;
using Elvetix.Wcf.Client.Proxies;

namespace Elvetix.Wcf.Client
{
    /// <summary>
    /// Holds one client per service. A client is built on first use, and again after it faulted,
    /// closed or was dropped by the exception handler, by raising InitializeServiceClient.
    /// </summary>
    public class ZenneRixServiceClientsManager
    {
        /// <summary>
        /// Each field is null until the first read of its property, and Release sets it back to
        /// null.
        /// </summary>
        private ZenneRixManagementServiceClient _managementClient;
        private ZenneRixSpeedConsoleServiceClient _speedConsoleClient;
        private ZenneRixLoginDataServiceClient _loginDataClient;
        private ZenneRixStreamServiceClient _streamServiceClient;
        private ZenneRixEmailDataServiceClient _emailDataClient;
        private ZenneRixKioskPrintAgentClient _kioskPrintAgentClient;

        /// <summary>
        /// The handler must set NewServiceClient to an instance of the requested type. A wrong type
        /// makes the cast in GetClient throw. With no handler, or with NewServiceClient left null,
        /// the property returns null.
        /// </summary>
        public event EventHandler<InitializeServiceClientEventArgs> InitializeServiceClient;

        /// <summary>
        /// Any read may replace the held client, so two reads can return different instances.
        /// </summary>
        public ZenneRixManagementServiceClient ManagementClient => GetClient(ref _managementClient);
        public ZenneRixSpeedConsoleServiceClient SpeedConsoleClient => GetClient(ref _speedConsoleClient);
        public ZenneRixLoginDataServiceClient LoginDataClient => GetClient(ref _loginDataClient);
        public ZenneRixStreamServiceClient StreamServiceClient => GetClient(ref _streamServiceClient);
        public ZenneRixEmailDataServiceClient EmailDataClient => GetClient(ref _emailDataClient);
        public ZenneRixKioskPrintAgentClient KioskPrintAgentClient => GetClient(ref _kioskPrintAgentClient);

        /// <summary>
        /// Reading these never builds a client; a client that has not been built yet reports false.
        /// </summary>
        public bool IsManagementClientValid => IsValid(_managementClient);
        public bool IsSpeedConsoleClientValid => IsValid(_speedConsoleClient);
        public bool IsLoginDataClientValid => IsValid(_loginDataClient);
        public bool IsEmailDataClientValid => IsValid(_emailDataClient);

        /// <summary>
        /// Closes every client held; faulted ones are aborted. The next use builds new clients.
        /// </summary>
        public void Close()
        {
            Release(ref _managementClient);
            Release(ref _speedConsoleClient);
            Release(ref _loginDataClient);
            Release(ref _streamServiceClient);
            Release(ref _emailDataClient);
            Release(ref _kioskPrintAgentClient);
        }

        /// <summary>
        /// Drops the held client of the given type, so the next use builds a new one.
        /// </summary>
        internal void ResetClient(Type clientType)
        {
            // Types are compared exactly, so a derived type or an unlisted type matches nothing
            // and leaves every field as it is.
            if (clientType == typeof(ZenneRixManagementServiceClient)) Release(ref _managementClient);
            else if (clientType == typeof(ZenneRixSpeedConsoleServiceClient)) Release(ref _speedConsoleClient);
            else if (clientType == typeof(ZenneRixLoginDataServiceClient)) Release(ref _loginDataClient);
            else if (clientType == typeof(ZenneRixStreamServiceClient)) Release(ref _streamServiceClient);
            else if (clientType == typeof(ZenneRixEmailDataServiceClient)) Release(ref _emailDataClient);
            else if (clientType == typeof(ZenneRixKioskPrintAgentClient)) Release(ref _kioskPrintAgentClient);
        }

        /// <summary>
        /// Created, Opening and Opened all count as usable, so a client that has never been opened
        /// is returned as it is.
        /// </summary>
        private static bool IsValid(ICommunicationObject client)
        {
            return client != null
                   && client.State != CommunicationState.Faulted
                   && client.State != CommunicationState.Closing
                   && client.State != CommunicationState.Closed;
        }

        private T GetClient<T>(ref T client) where T : class, ICommunicationObject
        {
            if (IsValid(client))
                return client;

            // The old instance is closed or aborted before the event runs, and the field stays
            // null while handlers execute.
            Release(ref client);
            var args = new InitializeServiceClientEventArgs(typeof(T));
            InitializeServiceClient?.Invoke(this, args);
            // A null result passes the cast and matches no case of the switch below.
            client = (T)args.NewServiceClient;

            // Links the new proxy back to this manager; a proxy of a type not listed here gets no
            // Owner.
            switch ((object)client)
            {
                case ZenneRixManagementServiceClient c: c.Owner = this; break;
                case ZenneRixSpeedConsoleServiceClient c: c.Owner = this; break;
                case ZenneRixLoginDataServiceClient c: c.Owner = this; break;
                case ZenneRixStreamServiceClient c: c.Owner = this; break;
                case ZenneRixEmailDataServiceClient c: c.Owner = this; break;
                case ZenneRixKioskPrintAgentClient c: c.Owner = this; break;
            }
            return client;
        }

        private static void Release<T>(ref T client) where T : class, ICommunicationObject
        {
            if (client == null)
                return;

            // Close on a faulted channel throws, so a faulted client is aborted instead.
            try
            {
                if (client.State == CommunicationState.Faulted)
                    client.Abort();
                else
                    client.Close();
            }
            catch (Exception)
            {
                // Close can also throw, for example on a timeout; aborting here still tears the
                // channel down, and the exception does not propagate.
                client.Abort();
            }
            // The field is passed by reference, so this clears the manager's own field.
            client = null;
        }
    }
}
