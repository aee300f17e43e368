/*
 * Tab contract keyed by TabControlID, whose extra CaptureProperties overload takes
 * TabPropertyCaptureSettings flags.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixTabControl : IElvetixPropertiesControl<TabControlProperties>
    {
        TabControlID ID { get; }
        string FriendlyName { get; set; }
        TabControlProperties CaptureProperties(TabPropertyCaptureSettings captureSettings);
    }
}
