/*
 * Defines a fault contract that carries one authorization failure reason, set through the
 * constructor or the property.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Security
{
    [DataContractAttribute(Namespace = "urn:brivobex:intra:faults")]
    public class ServerAuthorizationException
    {
        public ServerAuthorizationException() { }

        public ServerAuthorizationException(IntraAuthorizationFailureReason authFailReason)
        {
            AuthorizationFailureReason = authFailReason;
        }

        [DataMember]
        public IntraAuthorizationFailureReason AuthorizationFailureReason { get; set; }
    }
}
