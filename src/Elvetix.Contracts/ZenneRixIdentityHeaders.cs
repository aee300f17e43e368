/*
 * Builds and reads custom message headers that identify a caller: profile ID, station name, client
 * version, path, instance name, client type and access token. Each Create method wraps a value in
 * a MessageHeader under the shared namespace and actor, and each Get method reads the matching
 * header from the incoming message of the current WCF operation through TryGetHeader. Both sides
 * use the same name, namespace and actor constants, which is what lets a reader find a header
 * another side created.
 */
using Elvetix.Core;
using System;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Elvetix.Contracts
{
    public class ZenneRixIdentityHeaders
    {
        /// <summary>
        /// Namespace shared by every header; a header is found only when the namespace, the name
        /// and the actor all match the values used when creating it.
        /// </summary>
        const string BRIVOBEXIdentityHeaderNamespace = "sclidh";
        const string ProfileIdHeaderName = "profile";
        const string StationNameHeaderName = "sn";
        const string ClientVersionHeaderName = "cv";
        const string ClientPathHeaderName = "ClientPath";
        const string ClientInstanceName = "ClientInstanceName";
        const string ClientTypeHeaderName = "ClientType";
        const string AccessTokenHeaderName = "AccessToken";
        const string Actor = "ns:MyServer";

        public static MessageHeader CreateProfileHeader(int profileID)
        {
            // mustUnderstand is false, so a receiver that does not process the header does not
            // fault on it; relay is true, so intermediaries may pass it on.
            var pIdHdr = new MessageHeader<int>(profileID, false, Actor, true);
            return pIdHdr.GetUntypedHeader(ProfileIdHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateStationNameHeader(string stationName)
        {
            var hdrStationName = new MessageHeader<string>(stationName, false, Actor, true);
            return hdrStationName.GetUntypedHeader(StationNameHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateAccessTokenHeader(string accessToken)
        {
            var hdrAccessToken = new MessageHeader<string>(accessToken, false, Actor, true);
            return hdrAccessToken.GetUntypedHeader(AccessTokenHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateClientVersionHeader(string clientVersion)
        {
            var hdrClientVersion = new MessageHeader<string>(clientVersion, false, Actor, true);
            return hdrClientVersion.GetUntypedHeader(ClientVersionHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateClientPathHeader(string clientPath)
        {
            var hdrClientPath = new MessageHeader<string>(clientPath, false, Actor, true);
            return hdrClientPath.GetUntypedHeader(ClientPathHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateClientInstanceNameHeader(string clientInstanceName)
        {
            var hdrClientInstanceName = new MessageHeader<string>(clientInstanceName, false, Actor, true);
            return hdrClientInstanceName.GetUntypedHeader(ClientInstanceName, BRIVOBEXIdentityHeaderNamespace);
        }

        public static MessageHeader CreateClientTypeHeader(ZenneRixClientType clientType)
        {
            // The enum is sent as its int value; GetClientType reads an int and casts it back.
            var hdrClientType = new MessageHeader<int>(Convert.ToInt32(clientType), false, Actor, true);
            return hdrClientType.GetUntypedHeader(ClientTypeHeaderName, BRIVOBEXIdentityHeaderNamespace);
        }

        /// <summary>
        /// Looks up a header by name in the shared namespace, aimed at Actor. Returns false with
        /// value left at default when there is no current operation, as outside a service call, or
        /// when no such header is present.
        /// </summary>
        public static bool TryGetHeader<T>(string name, out T value)
        {
            value = default(T);
            if (OperationContext.Current == null)
                return false;

            // FindHeader returns -1 when no header matches the name, namespace and actor.
            int headerIndex = OperationContext.Current.IncomingMessageHeaders.FindHeader(name, BRIVOBEXIdentityHeaderNamespace, new string[] { Actor });
            if (headerIndex < 0)
                return false;

            // Deserializes the header content as T, which must match the type used when the header
            // was created, such as int for the profile ID.
            value = OperationContext.Current.IncomingMessageHeaders.GetHeader<T>(headerIndex);
            return true;
        }

        /// <summary>
        /// Null means the header is absent or there is no operation context; a profile ID of 0 in
        /// the header comes back as 0, not null.
        /// </summary>
        public static int? GetCurrentProfile()
        {
            int pId;
            if (TryGetHeader<int>(ProfileIdHeaderName, out pId))
                return pId;
            else
                return null;
        }

        /// <summary>
        /// Null covers both a missing header and a header created with null content.
        /// </summary>
        public static string GetCurrentStationName()
        {
            string strStationName;
            if (TryGetHeader<string>(StationNameHeaderName, out strStationName))
                return strStationName;
            else
                return null;
        }

        public static string GetClientVersion()
        {
            string clientVersion;
            if (TryGetHeader<string>(ClientVersionHeaderName, out clientVersion))
                return clientVersion;
            else
                return null;
        }

        public static string GetClientPath()
        {
            string clientPath;
            if (TryGetHeader<string>(ClientPathHeaderName, out clientPath))
                return clientPath;
            else
                return null;
        }

        public static string GetClientInstanceName()
        {
            string clientInstance;
            if (TryGetHeader<string>(ClientInstanceName, out clientInstance))
                return clientInstance;
            else
                return null;
        }

        public static ZenneRixClientType? GetClientType()
        {
            int clientType;
            // Any int read is cast to the enum as is, so a number without a named member yields an
            // unnamed enum value rather than null.
            if (TryGetHeader<int>(ClientTypeHeaderName, out clientType))
                return (ZenneRixClientType)clientType;
            else
                return null;
        }

        /// <summary>
        /// Null when the header is missing; an empty token in the header comes back as an empty
        /// string.
        /// </summary>
        public static string GetAccessToken()
        {
            string accessToken;
            if (TryGetHeader<string>(AccessTokenHeaderName, out accessToken))
                return accessToken;
            else
                return null;
        }
    }
}
