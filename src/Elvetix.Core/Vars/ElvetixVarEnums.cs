using System.Runtime.Serialization;

namespace Elvetix.Core.Vars
{
    /// <summary>Which record a variable belongs to: the item, one history entry, or the recipient.</summary>
    [DataContract]
    public enum ElvetixVarType
    {
        [EnumMember] ItemVar = 0,
        [EnumMember] HistoryVar,
        [EnumMember] RecipVar
    }

    /// <summary>
    /// The kind of value a variable holds. The short names are the type codes the search screens
    /// use; the ones that mean the same as a long name are the same member.
    /// </summary>
    [DataContract]
    public enum ElvetixVarValueType
    {
        [EnumMember] Default = 0,
        [EnumMember] String,
        [EnumMember] Boolean,
        [EnumMember] Int32,
        [EnumMember] DateTime,
        [EnumMember] Date,
        [EnumMember] Time,
        [EnumMember] Recipient,
        [EnumMember] IdStr,
        [EnumMember] Id,
        [EnumMember] Fd,
        [EnumMember] Cy,
        [EnumMember] Link,
        Str = String,
        Num = Int32,
        Ck = Boolean,
        Ref = Recipient,
        BitFlag = Boolean,
        AlphaString = String,
        Numeric = Int32
    }

    /// <summary>Whether a value list is a fixed list or filled from the values used.</summary>
    [DataContract]
    public enum ElvetixVarValueListType
    {
        [EnumMember] Default = 0,
        [EnumMember] Static
    }
}
