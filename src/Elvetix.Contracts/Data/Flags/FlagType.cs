/*
 * Two flag targets, asset (0) and recipient (1). The other names are aliases with those same
 * values and carry no EnumMember.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Flags
{
    [DataContract]
    public enum FlagType
    {
        [EnumMember]
        Asset = 0,
        [EnumMember]
        Recipient = 1,
        AssetAlert = Asset,
        AssetFlag = Asset,
        Application = Asset,
        PersonLocation = Recipient,
        RecipientFlag = Recipient,
        Circuit = Recipient,
    }
}
