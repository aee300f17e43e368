namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    /// <summary>
    /// Only one reader type can be set, the 'Any' value is temporarily allowed to increase flexibility.
    /// </summary>
    public enum ReaderSourceType
    {
        /// <summary>
        /// Somewhat ambiguous and should not be used in any newly created adv rels
        /// </summary>
        Any = 0,
        /// <summary>
        /// An ordinary barcode reader
        /// </summary>
        BarcodeReader = 1,
        /// <summary>
        /// A magnetic stripe card reader
        /// </summary>
        MagStripeReader = 2,
    }
}
