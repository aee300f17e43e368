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
        // Other names the client uses for the same screens (see ElriNor.Core's GetClientSettingsPerScreen).
        ToDo = Pickup,
        ToDos = Pickup,
        TaskList = Pickup,
        Pick = Pickup,
        Dock = Pickup,
        ReceiveUpdate = Receive,
        ReceiveVerify = Receive,
        Processing = Receive,
        SortBagOut = Sort,
        GenBoxing = Sort,
        AssetDetailsUpdate = SearchUpdate,
        // The scan history's names for the receive and to-do screens (ElriNor.UI's ScanHistoryControl).
        Label = Receive,
        Inventory = Pickup,
        [EnumMember]
        Recall = 5,
        [EnumMember]
        Error = -1,
    }
}
