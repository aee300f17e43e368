/*
 * Splitter IDs from None = 0 to MainPanel = 3, with later names aliasing the earlier values.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum SplitterControlID
    {
        None,

        RecipientManifest,
        SignatureLocationSplitter,
        MainPanel,

        // Names the VB screens use (IntraLayoutManager.SplitterControlID).
        ManifestRecipSelectionSplitter = RecipientManifest,
        /// <summary>
        /// This name also equals RecipientManifest (1), as ManifestRecipSelectionSplitter does.
        /// </summary>
        Splitter1 = RecipientManifest
    }
}
