/*
 * Choices for where an asset email address comes from. Members are numbered implicitly from
 * Default at zero, so Default is also the unset value.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    [DataContract]
    public enum AssetEmailAddressFields
    {
        [EnumMember]
        Default,
        [EnumMember]
        OwnerEmailAddress,
        [EnumMember]
        DestinationEmailAddress,
        [EnumMember]
        CurrentEmailAddress,
        [EnumMember]
        OwnerRecipVar,
        [EnumMember]
        DestinationRecipVar,
        [EnumMember]
        CurrentRecipVar,
        [EnumMember]
        ItemVar,
        [EnumMember]
        HistoryVar,
    }
}
