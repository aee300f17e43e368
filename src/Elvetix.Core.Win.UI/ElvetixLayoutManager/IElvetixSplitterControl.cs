/*
 * Splitter contract keyed by SplitterControlID, adding a capture overload that takes flags.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixSplitterControl : IElvetixPropertiesControl<SplitterControlProperties>
    {
        SplitterControlID ID { get; }
        string FriendlyName { get; set; }
        /// <summary>
        /// The flags choose the captured parts, for example Collapsed | SplitterPositionAbsolute.
        /// </summary>
        SplitterControlProperties CaptureProperties(SplitterPropertyCaptureSettings captureSettings);
    }
}
