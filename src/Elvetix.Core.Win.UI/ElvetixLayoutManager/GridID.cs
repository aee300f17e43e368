/*
 * IDs for layout-managed grids, with later names aliasing the earlier values from None = 0 through
 * Toolbar = 8.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum GridID
    {
        None,
        Manifest,
        RecientLocation,
        AssetScanHistory,
        PurchaseOrderLineItems,
        MainGridTop,
        ReceiveVerify,
        DisposalGrid,
        Toolbar,

        // Names the VB screens use (IntraLayoutManager.GridID).
        ManifestItems = Manifest,
        /// <summary>
        /// RecipientLocations and Recipient both equal RecientLocation (2), so either name parses
        /// to the same grid.
        /// </summary>
        RecipientLocations = RecientLocation,
        Recipient = RecientLocation,
        ScanHistory = AssetScanHistory,
        Order = PurchaseOrderLineItems,
    }
}
