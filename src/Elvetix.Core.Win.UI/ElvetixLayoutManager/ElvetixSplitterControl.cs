/*
 * Saves and restores the position and collapsed state of an Infragistics UltraSplitter.
 * CaptureProperties reads SplitPosition as pixels and as a share of the parent's extent along the
 * split, as the capture flags choose. ApplyProperties writes stored or given
 * SplitterControlProperties back and prefers pixels, so the share is used only when no pixel value
 * was stored.
 */
using System;
using System.Windows.Forms;
using Infragistics.Win.Misc;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A splitter whose position and collapsed state a layout saves and restores.
    /// </summary>
    public class ElvetixSplitterControl : IElvetixSplitterControl
    {
        public ElvetixSplitterControl(SplitterControlID id, UltraSplitter splitter)
        {
            ID = id;
            Splitter = splitter;
            FriendlyName = id.ToString();
        }

        public SplitterControlID ID { get; private set; }
        public string FriendlyName { get; set; }
        public UltraSplitter Splitter { get; private set; }
        public SplitterControlProperties Properties { get; set; }

        /// <summary>
        /// The width (or height, for a splitter docked top or bottom) of the splitter's container.
        /// </summary>
        private int ContainerExtent
        {
            get
            {
                // Without a parent there is no extent, and 0 makes both capture and apply skip the
                // share.
                if (Splitter.Parent == null)
                {
                    return 0;
                }
                // A splitter docked top or bottom moves along the height, so the height is the
                // extent that matters.
                bool bHorizontal = Splitter.Dock == DockStyle.Top || Splitter.Dock == DockStyle.Bottom;
                return bHorizontal ? Splitter.Parent.ClientSize.Height : Splitter.Parent.ClientSize.Width;
            }
        }

        public SplitterControlProperties CaptureProperties()
        {
            return CaptureProperties(SplitterPropertyCaptureSettings.All);
        }

        public SplitterControlProperties CaptureProperties(SplitterPropertyCaptureSettings captureSettings)
        {
            var properties = new SplitterControlProperties();
            int position = Splitter.SplitPosition;
            // Negative positions are not stored.
            if ((captureSettings & SplitterPropertyCaptureSettings.SplitterPositionAbsolute) != 0 && position >= 0)
            {
                properties.SplitterPositionAbsolute = position;
            }
            if ((captureSettings & SplitterPropertyCaptureSettings.SplitterPositionPortion) != 0 && position >= 0 && ContainerExtent > 0)
            {
                // A SplitPosition of 150 in a container 600 wide gives 0.25.
                properties.SplitterPositionPortion = (double)position / ContainerExtent;
            }
            if ((captureSettings & SplitterPropertyCaptureSettings.Collapsed) != 0)
            {
                properties.Collapsed = Splitter.Collapsed;
            }
            return properties;
        }

        public void ApplyProperties()
        {
            if (Properties != null)
            {
                ApplyProperties(Properties);
            }
        }

        /// <summary>
        /// A position in pixels wins over a share of the container.
        /// </summary>
        public void ApplyProperties(SplitterControlProperties properties)
        {
            // Stored even when null, in which case the parameterless ApplyProperties then does
            // nothing.
            Properties = properties;
            if (properties == null)
            {
                return;
            }
            if (properties.Collapsed.HasValue)
            {
                // The collapsed state is set before the position.
                Splitter.Collapsed = properties.Collapsed.Value;
            }
            if (properties.SplitterPositionAbsolute.HasValue)
            {
                Splitter.SplitPosition = properties.SplitterPositionAbsolute.Value;
            }
            else if (properties.SplitterPositionPortion.HasValue && ContainerExtent > 0)
            {
                // A share of 0.25 in a container 800 wide gives a position of 200; without a
                // parent the share is dropped.
                Splitter.SplitPosition = (int)Math.Round(properties.SplitterPositionPortion.Value * ContainerExtent);
            }
        }
    }
}
