/*
 * Lists the kinds of system user, numbered 0 to 4 from Unspecified. None is an alias of
 * Unspecified, so both compare equal at 0.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.SystemUsers
{
    [DataContract]
    public enum IntraSystemUserType
    {
        [EnumMember]
        Unspecified = 0,

        [EnumMember]
        ProfileAdministrator,

        [EnumMember]
        EmailService,

        [EnumMember]
        MobileAdmin,

        [EnumMember]
        KioskPrintAgentService,
        None = Unspecified
    } //enum IntraSystemUserType
}
