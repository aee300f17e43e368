/*
 * Describes the calling client: its client type, and whether it runs as a ClickOnce deployment
 * from a given URI.
 */
using Elvetix.Core;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [DataContract]
    public class ZenneRixClientInfo
    {
        [DataMember]
        public bool IsClickOnce { get; set; }

        [DataMember]
        public string ClickOnceUri { get; set; }

        [DataMember]
        public ZenneRixClientType ClientType { get; set; }
    }
}
