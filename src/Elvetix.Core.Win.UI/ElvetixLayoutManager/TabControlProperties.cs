namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// The saved state of a tab control: the key of its selected tab (null: not captured).
    /// </summary>
    public class TabControlProperties : IElvetixMergeable<TabControlProperties>
    {
        public TabControlProperties()
        {
        }

        public TabControlProperties(TabControlProperties properties)
        {
            SelectedTab = properties.SelectedTab;
        }

        public string SelectedTab { get; set; }

        public void Merge(TabControlProperties properties)
        {
            if (SelectedTab == null)
            {
                SelectedTab = properties.SelectedTab;
            }
        }

        public TabPropertyCaptureSettings GetCapturedSettings()
        {
            return SelectedTab != null ? TabPropertyCaptureSettings.SelectedTab : TabPropertyCaptureSettings.None;
        }
    }
}
