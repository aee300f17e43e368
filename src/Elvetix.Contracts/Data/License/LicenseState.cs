/*
 * License states. The zero default is UnspecifiedError, so an unset value reads as an error rather
 * than as unverified.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.License
{
    [DataContract]
    public enum LicenseState
    {
        [EnumMember]
        UnspecifiedError = 0,
        [EnumMember]
        Unverified = 1,
        [EnumMember]
        Verified = 2,
        [EnumMember]
        Expired = 3,
        [EnumMember]
        DoesNotExist = 4          
    }
}
