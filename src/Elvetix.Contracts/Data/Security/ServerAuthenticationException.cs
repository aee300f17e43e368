/*
 * Defines a fault contract that reports why authentication failed. PasswordChangeInfo is not set
 * by either constructor and stays null until it is assigned.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Security
{
    [DataContractAttribute(Namespace = "urn:brivobex:intra:faults")]
    public class ServerAuthenticationException
    {
        public ServerAuthenticationException() { }

        public ServerAuthenticationException(IntraAuthenticationStatus authFailReason)
        {
            AuthenticationFailureReason = authFailReason;
        }

        [DataMember]
        public IntraAuthenticationStatus AuthenticationFailureReason { get; set; }

        [DataMember]
        public PasswordChangeAdditionalData PasswordChangeInfo { get; set; }
    }
}
