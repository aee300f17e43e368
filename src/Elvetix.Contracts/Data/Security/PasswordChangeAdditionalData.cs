/*
 * Adds four serialized flags to the inherited password requirements: whether the password can be
 * changed, and whether a new password may contain the username, be a known bad password or repeat
 * a previous one.
 */
using Elvetix.Contracts.Data.Groups;

namespace Elvetix.Contracts.Data.Security
{
    [System.Runtime.Serialization.DataContract()]
    public class PasswordChangeAdditionalData : PasswordRequirements
    {
        [System.Runtime.Serialization.DataMember()]
        public bool CanChangePassword { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public bool DenyPasswordContainUsername { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public bool DenyBadPasswords { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public bool DenyPreviousPasswords { get; set; }
    }
}
