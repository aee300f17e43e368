/*
 * Flags for tab capture, currently just SelectedTab, or All.
 */
using System;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    [Flags()]
    public enum TabPropertyCaptureSettings
    {
        None = 0,
        SelectedTab = 1,

        All = int.MaxValue
    }
}
