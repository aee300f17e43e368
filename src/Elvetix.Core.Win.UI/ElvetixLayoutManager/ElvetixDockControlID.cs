/*
 * IDs for dockable panels, where the later names alias the earlier values.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum ElvetixDockControlID
    {
        None,

        ItemVars,
        HistoryVars,
        Flags,
        Signature,
        Photo,
        Attachments,
        ScanHistory,
        CarrierCount,
        ToDo,

        // Names the VB screens use (IntraDockControlID).
        Snapshot = Photo,
        Carriers = CarrierCount,
        AssetFiles = Attachments,
        /// <summary>
        /// Both AssetFiles and this name equal Attachments (6), so the value alone cannot tell them
        /// apart.
        /// </summary>
        AssetFileAttachment = Attachments,
        FlagsAlert = Flags,
        ToDoList = ToDo
    }
}
