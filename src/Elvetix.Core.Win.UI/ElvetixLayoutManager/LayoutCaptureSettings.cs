using System.Collections.Generic;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// What a layout capture takes: the control layout, the dock layout and, per grid, tab control
    /// and splitter, which of their properties.
    /// </summary>
    public class LayoutCaptureSettings
    {
        public LayoutCaptureSettings()
        {
            GridSettings = new Dictionary<GridID, GridPropertyCaptureSettings>();
            TabSettings = new Dictionary<TabControlID, TabPropertyCaptureSettings>();
            SplitterSettings = new Dictionary<SplitterControlID, SplitterPropertyCaptureSettings>();
        }

        public bool ControlLayout { get; set; }
        public bool DockLayout { get; set; }
        public Dictionary<GridID, GridPropertyCaptureSettings> GridSettings { get; private set; }
        public Dictionary<TabControlID, TabPropertyCaptureSettings> TabSettings { get; private set; }
        public Dictionary<SplitterControlID, SplitterPropertyCaptureSettings> SplitterSettings { get; private set; }

        /// <summary>
        /// Selects nothing, but keeps every grid, tab and splitter entry (with None).
        /// </summary>
        public void Clear()
        {
            ControlLayout = false;
            DockLayout = false;
            foreach (GridID id in new List<GridID>(GridSettings.Keys)) GridSettings[id] = GridPropertyCaptureSettings.None;
            foreach (TabControlID id in new List<TabControlID>(TabSettings.Keys)) TabSettings[id] = TabPropertyCaptureSettings.None;
            foreach (SplitterControlID id in new List<SplitterControlID>(SplitterSettings.Keys)) SplitterSettings[id] = SplitterPropertyCaptureSettings.None;
        }

        /// <summary>
        /// Adds the entries of the given settings that this one lacks and the parts it selects;
        /// what this one selects stays. Returns this instance.
        /// </summary>
        public LayoutCaptureSettings Merge(LayoutCaptureSettings settings)
        {
            ControlLayout |= settings.ControlLayout;
            DockLayout |= settings.DockLayout;
            MergeEntries(GridSettings, settings.GridSettings);
            MergeEntries(TabSettings, settings.TabSettings);
            MergeEntries(SplitterSettings, settings.SplitterSettings);
            return this;
        }

        private static void MergeEntries<TId, TSettings>(Dictionary<TId, TSettings> destination, Dictionary<TId, TSettings> source)
        {
            foreach (KeyValuePair<TId, TSettings> pair in source)
            {
                if (!destination.ContainsKey(pair.Key))
                {
                    destination.Add(pair.Key, pair.Value);
                }
            }
        }
    }
}
