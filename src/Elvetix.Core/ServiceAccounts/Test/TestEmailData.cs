/*
 * Payload for an email test: the single recipient address.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Test
{
    [DataContract]
    public class TestEmailData
    {
        [DataMember]
        public string ToAddress { get; set; }
    }
}
