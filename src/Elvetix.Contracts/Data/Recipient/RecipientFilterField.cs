/*
 * Names the recipient field a filter applies to, as a data contract enum where each named field
 * and each recipient var has its own numeric code.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Recipient
{
    [DataContract]
    public enum RecipientFilterField
    {
        /// <summary>
        /// Zero means no filter.
        /// </summary>
        [EnumMember]
        None = 0,
        [EnumMember]
        Fullname = 1,	
        [EnumMember]
        EmailAddress = 2,	
        [EnumMember]
        RecipientType = 3,	
        [EnumMember]
        EmpID = 4,	
        [EnumMember]
        Enabled = 5,	
        [EnumMember]
        FirstName = 6,	
        [EnumMember]
        LastName = 7,	
        /// <summary>
        /// Values 8 to 10 are unused; recipient var n maps to 10 + n, so RecipVar10 is 20.
        /// </summary>
        [EnumMember]
        RecipVar1 = 11,	
        [EnumMember]
        RecipVar2 = 12,	
        [EnumMember]
        RecipVar3 = 13,	
        [EnumMember]
        RecipVar4 = 14,	
        [EnumMember]
        RecipVar5 = 15,	
        [EnumMember]
        RecipVar6 = 16,	
        [EnumMember]
        RecipVar7 = 17,	
        [EnumMember]
        RecipVar8 = 18,	
        [EnumMember]
        RecipVar9 = 19,	
        [EnumMember]
        RecipVar10 = 20,	
        /// <summary>
        /// These aliases carry no EnumMember and reuse existing values, so Status and DataReady
        /// both equal Enabled (5) and compare equal to it.
        /// </summary>
        Name = Fullname,
        DynamicList = RecipientType,
        DynamicFlag = RecipientType,
        Status = Enabled,
        DataReady = Enabled,
        /// <summary>
        /// Special takes 21, the first value after RecipVar10, so it does not collide with the
        /// recipient var range 11 to 20.
        /// </summary>
        [EnumMember]
        Special = 21,
    }
}
