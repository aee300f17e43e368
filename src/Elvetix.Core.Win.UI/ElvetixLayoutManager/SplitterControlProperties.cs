/*
 * Holds a splitter's saved state as nullable values, where null marks a part that was not
 * captured. Merge fills missing parts from another instance without overwriting parts already set,
 * and GetCapturedSettings reports as flags which parts are set.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// The saved state of a splitter: its position as a share of the container's extent and/or in
    /// pixels, and whether it is collapsed. A null value was not captured.
    /// </summary>
    public class SplitterControlProperties : IElvetixMergeable<SplitterControlProperties>
    {
        public SplitterControlProperties()
        {
        }

        /// <summary>
        /// Copies all three values one by one.
        /// </summary>
        public SplitterControlProperties(SplitterControlProperties properties)
        {
            SplitterPositionPortion = properties.SplitterPositionPortion;
            SplitterPositionAbsolute = properties.SplitterPositionAbsolute;
            Collapsed = properties.Collapsed;
        }

        public double? SplitterPositionPortion { get; set; }
        public int? SplitterPositionAbsolute { get; set; }
        public bool? Collapsed { get; set; }

        public void Merge(SplitterControlProperties properties)
        {
            // The two position forms are taken over as a pair: with Absolute 200 here and Portion
            // 0.3 in the other, this keeps only Absolute 200 and Portion stays null.
            if (!SplitterPositionPortion.HasValue && !SplitterPositionAbsolute.HasValue)
            {
                SplitterPositionPortion = properties.SplitterPositionPortion;
                SplitterPositionAbsolute = properties.SplitterPositionAbsolute;
            }
            // The collapsed state is filled on its own, independent of the position.
            if (!Collapsed.HasValue)
            {
                Collapsed = properties.Collapsed;
            }
        }

        public SplitterPropertyCaptureSettings GetCapturedSettings()
        {
            SplitterPropertyCaptureSettings settings = SplitterPropertyCaptureSettings.None;
            if (SplitterPositionPortion.HasValue) settings |= SplitterPropertyCaptureSettings.SplitterPositionPortion;
            if (SplitterPositionAbsolute.HasValue) settings |= SplitterPropertyCaptureSettings.SplitterPositionAbsolute;
            // With Portion and Collapsed set, the result is SplitterPositionPortion | Collapsed.
            if (Collapsed.HasValue) settings |= SplitterPropertyCaptureSettings.Collapsed;
            return settings;
        }
    }
}
