/*
 * Saves and restores which tab of an UltraTabControlBase is selected, identified by the tab's key;
 * ApplyProperties keeps the given properties so the parameterless overload can apply them again
 * later.
 */
using Infragistics.Win.UltraWinTabControl;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A tab control whose selected tab a layout saves and restores.
    /// </summary>
    public class ElvetixTabControl : IElvetixTabControl
    {
        public ElvetixTabControl(TabControlID id, UltraTabControlBase tabControl)
        {
            ID = id;
            TabControl = tabControl;
            FriendlyName = id.ToString();
        }

        public TabControlID ID { get; private set; }
        public string FriendlyName { get; set; }
        public UltraTabControlBase TabControl { get; private set; }
        public TabControlProperties Properties { get; set; }

        public TabControlProperties CaptureProperties()
        {
            return CaptureProperties(TabPropertyCaptureSettings.All);
        }

        public TabControlProperties CaptureProperties(TabPropertyCaptureSettings captureSettings)
        {
            var properties = new TabControlProperties();
            // With no tab selected, SelectedTab stays null, which means not captured.
            if ((captureSettings & TabPropertyCaptureSettings.SelectedTab) != 0 && TabControl.SelectedTab != null)
            {
                properties.SelectedTab = TabControl.SelectedTab.Key;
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

        public void ApplyProperties(TabControlProperties properties)
        {
            // Kept even when null or unusable, replacing any earlier properties.
            Properties = properties;
            // A key no longer among the tabs leaves the current selection unchanged instead of
            // indexing a missing tab.
            if (properties != null && properties.SelectedTab != null && TabControl.Tabs.Exists(properties.SelectedTab))
            {
                TabControl.SelectedTab = TabControl.Tabs[properties.SelectedTab];
            }
        }
    }
}
