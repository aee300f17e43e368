/*
 * Adds identity headers to each outgoing request on an endpoint it is attached to. As an endpoint
 * behavior, ApplyClientBehavior registers this same object as a message inspector. WCF then calls
 * BeforeSendRequest before each request, which adds headers built by ZenneRixIdentityHeaders from
 * the current property values. The service-side and validation hooks do nothing.
 */
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System;
using Elvetix.Contracts;
using Elvetix.Core;

namespace Elvetix.Wcf.Client
{
    public class ZenneRixAuthHeadersInjector : IClientMessageInspector, IEndpointBehavior
    {
        public ZenneRixAuthHeadersInjector(int profileID, string stationName, string clientVersion, string appPath, string instanceName, string accessToken, ZenneRixClientType clientType)
        {
            this.ProfileId = profileID;
            StationName = stationName;
            ClientVersion = clientVersion;
            ApplicationPath = appPath;
            InstanceName = instanceName;
            AccessToken = accessToken;
            this.ClientType = clientType;
        }

        /// <summary>
        /// This is the only property with a public setter. Headers are built at send time, so a new
        /// value applies from the next request on.
        /// </summary>
        public int ProfileId { get; set; }
        public string StationName { get; private set; }
        public string ClientVersion { get; private set; }
        public string ApplicationPath { get; private set; }
        public string InstanceName { get; private set; }
        public string AccessToken { get; private set; }

        public ZenneRixClientType ClientType { get; private set; }

        public void AfterReceiveReply(ref Message reply, object correlationState)
        {
        }

        public object BeforeSendRequest(ref Message request, IClientChannel channel)
        {
            // These five headers are added on every request, with no check on their values.
            request.Headers.Add(ZenneRixIdentityHeaders.CreateProfileHeader(ProfileId));
            request.Headers.Add(ZenneRixIdentityHeaders.CreateStationNameHeader(StationName));
            request.Headers.Add(ZenneRixIdentityHeaders.CreateClientPathHeader(ApplicationPath));
            request.Headers.Add(ZenneRixIdentityHeaders.CreateClientInstanceNameHeader(InstanceName));
            request.Headers.Add(ZenneRixIdentityHeaders.CreateClientTypeHeader(ClientType));

            // The access token and client version headers are added only when their values are
            // non-empty, so the server receives no such header rather than an empty one.
            if (!String.IsNullOrEmpty(AccessToken))
            {
                request.Headers.Add(ZenneRixIdentityHeaders.CreateAccessTokenHeader(AccessToken));
            }

            if (!string.IsNullOrEmpty(ClientVersion))
            {
                request.Headers.Add(ZenneRixIdentityHeaders.CreateClientVersionHeader(ClientVersion));
            }

            // No correlation state is needed, because AfterReceiveReply does nothing with the
            // reply.
            return null;
        }

        public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters)
        {
        }

        public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
        {
            // The inspector is this instance, so it reads these same property values. One injector
            // attached to several endpoints sends the same identity from all of them.
            clientRuntime.MessageInspectors.Add(this);
        }

        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher)
        {
        }

        public void Validate(ServiceEndpoint endpoint)
        {
        }
    }
}
