/*
 * Recipient kinds, location or person. Place and People are aliases that share those two values.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Recipient
{
    [DataContract]
    public enum RecipientType
    {
        [EnumMember]
        Location = 0,
        [EnumMember]
        Person = 1,
        Place = Location,
        People = Person,
    }
}
