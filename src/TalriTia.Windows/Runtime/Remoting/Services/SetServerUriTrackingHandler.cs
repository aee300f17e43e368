/*
 * When an object is marshaled, replaces the host in its channel URIs with the host of the server
 * address stored under "X-ServerAddress" in the call context, so the ObjRef handed out points at
 * that host. If the call context holds no such value, the ObjRef is left unchanged; disconnect and
 * unmarshal notifications do nothing.
 */
using System;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Services;

namespace TalriTia.Windows.Runtime.Remoting.Services
{
    public class SetServerUriTrackingHandler : ITrackingHandler
    {
        public void DisconnectedObject(object obj)
        {

        }

        public void MarshaledObject(object obj, ObjRef @or)
        {
            // Read from the call context of the current call; any value whose ToString parses as a
            // URI works, and only its Host is used.
            object serverAddress = CallContext.GetData("X-ServerAddress");
            if (serverAddress != null)
            {
                var builder = new UriBuilder(serverAddress.ToString());
                for (int j = 0; j < @or.ChannelInfo.ChannelData.Length; j++)
                {
                    object data = @or.ChannelInfo.ChannelData[j]; 
                    // Only ChannelDataStore entries are rewritten; other channel data stays in its
                    // slot as it is.
                    if (data is ChannelDataStore)
                    {
                        foreach (string oldUri in ((ChannelDataStore)data).ChannelUris)
                        {
                            try
                            {
                                string uri = new UriBuilder(oldUri) { Host = builder.Host }.ToString();
                                var store = new ChannelDataStore(new String[] { uri });
                                @or.ChannelInfo.ChannelData[j] = store;
                            }
                            catch (Exception)
                            {
                            }

                        }
                    }
                }


            }
        }

        public void UnmarshaledObject(object obj, ObjRef @or)
        {

        }

    }
}
