using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    /// <summary>
    /// Fault contract that reports why a password change was refused.
    /// </summary>
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class ChangePasswordException
    {
        public ChangePasswordException() { }

        public ChangePasswordException(ChangePasswordErrorReason reason)
        {
            Reason = reason;
        }

        [DataMember]
        public ChangePasswordErrorReason Reason { get; set; }
    }
}
