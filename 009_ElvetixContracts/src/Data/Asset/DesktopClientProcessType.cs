using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public enum DesktopClientProcessType
    {
        /// <summary>
        /// Zero means no process chosen.
        /// </summary>
        [EnumMember]
        None = 0,
        [EnumMember]
        Receive = 1,
        [EnumMember]
        Sort = 2,
        [EnumMember]
        Pickup = 3,
        [EnumMember]
        SearchUpdate = 4,
    }
}
