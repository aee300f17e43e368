/*
 * Flags that choose which splitter properties a capture includes, while All sets bits 0–30.
 */
using System;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    [Flags()]
    public enum SplitterPropertyCaptureSettings
    {
        None = 0,

        SplitterPositionPortion = 1,
        SplitterPositionAbsolute = 2,
        Collapsed = 4,

        All = int.MaxValue
    }
}
