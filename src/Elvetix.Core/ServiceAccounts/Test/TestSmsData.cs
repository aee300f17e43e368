/*
 * Payload for an SMS test: the single destination phone number.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Test
{
    [DataContract]
    public class TestSmsData
    {
        [DataMember]
        public string ToPhoneNumber { get; set; }
    }
}
