/*
 * Lists the change to apply to a flag, as a data contract enum whose zero value means no change.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Flags
{
    [DataContract]
    public enum FlagOperation
    {
        /// <summary>
        /// Zero means no change.
        /// </summary>
        [EnumMember]
        None = 0,
        [EnumMember]
        AddOrUpdate = 1,
        [EnumMember]
        Delete = 2,
        [EnumMember]
        Expire = 3,
        /// <summary>
        /// Add and Edit equal AddOrUpdate (1), and Remove equals Delete (2).
        /// </summary>
        Add = AddOrUpdate,
        Edit = AddOrUpdate,
        Remove = Delete,
    }
}
