/*
 * Reasons a password change fails, with None at zero. Unspecified (-1) and the three aliases carry
 * no EnumMember, and each alias shares a value with another member; for example, InvalidPassword
 * equals CannotReusePassword (3).
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    [DataContract]
    public enum ChangePasswordErrorReason
    {
        Unspecified = -1,
        [EnumMember]
        None = 0,
        [EnumMember]
        PasswordComplexityNotMet = 2,
        [EnumMember]
        CannotReusePassword = 3,
        [EnumMember]
        PasswordCannotContainBadPassword = 4,
        [EnumMember]
        UserNotAllowedToChangePassword = 5,
        [EnumMember]
        InvalidAuthenticationType = 6,
        [EnumMember]
        PasswordCannotContainsUsername = 7,
        [EnumMember]
        AccountDisabled = 8,
        [EnumMember]
        InvalidUsernameOrPassword = 9,
        InvalidPassword = CannotReusePassword,
        PasswordPolicyNotMet = PasswordComplexityNotMet,
        InvalidUserAccount = UserNotAllowedToChangePassword,
    }
}
