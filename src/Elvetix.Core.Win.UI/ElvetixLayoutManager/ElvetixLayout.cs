using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Elvetix.Core;
using Elvetix.Core.Win.UI;
using Elvetix.Resources.Core;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Defines a structure within which UI properties are grouped.
    /// </summary>
    public class ElvetixLayout
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="ElvetixLayout" /> class.
        /// </summary>
        public ElvetixLayout()
        {
            // All four dictionaries are created here and never replaced, so the read-only
            // properties never return null.
            _hshControlLayouts = new Dictionary<ElvetixControlID, ElvetixControlLayoutProperties>();
            _hshGrids = new Dictionary<GridID, ElvetixGridProperties>();
            _hshTabControls = new Dictionary<TabControlID, TabControlProperties>();
            _hshSplitters = new Dictionary<SplitterControlID, SplitterControlProperties>();
            // A new layout starts with no type; the copy constructor then overwrites it.
            Type = LayoutType.None;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ElvetixLayout" /> class.
        /// </summary>
        /// <param name="layout">The layout.</param>
        public ElvetixLayout(ElvetixLayout layout)
            : this()
        {
            // Name, Description and DockLayout are strings and shared as is; only the image and
            // the dictionary values get new instances.
            Name = layout.Name;
            Description = layout.Description;
            Type = layout.Type;
            if (layout.LayoutImage != null)
            {
                // The image is cloned so disposing the copy's image leaves the source layout's
                // image intact.
                LayoutImage = (Image)layout.LayoutImage.Clone();
            }
            DockLayout = layout.DockLayout;

            // Each value goes through its copy constructor, so editing a copied entry does not
            // change the source layout.
            foreach (KeyValuePair<ElvetixControlID, ElvetixControlLayoutProperties> pair in layout.Controls)
            {
                Controls.Add(pair.Key, new ElvetixControlLayoutProperties(pair.Value));
            }

            foreach (KeyValuePair<GridID, ElvetixGridProperties> pair in layout.Grids)
            {
                Grids.Add(pair.Key, new ElvetixGridProperties(pair.Value));
            }

            foreach (KeyValuePair<SplitterControlID, SplitterControlProperties> pair in layout.Splitters)
            {
                Splitters.Add(pair.Key, new SplitterControlProperties(pair.Value));
            }

            foreach (KeyValuePair<TabControlID, TabControlProperties> pair in layout.TabControls)
            {
                TabControls.Add(pair.Key, new TabControlProperties(pair.Value));
            }
        }

        #endregion Constructors

        #region Accessor Methods
        #region Properties

        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        /// <value>
        /// The name.
        /// </value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the description.
        /// </summary>
        /// <value>
        /// The description.
        /// </value>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the type indicating how the layout should be stored and where it should be used.
        /// </summary>
        /// <value>
        /// The type.
        /// </value>
        public LayoutType Type { get; set; }

        /// <summary>
        /// Gets or sets the dock layout.
        /// </summary>
        /// <value>
        /// The dock layout.
        /// </value>
        public string DockLayout { get; set; }

        /// <summary>
        /// Gets or sets the image associated to this layout.
        /// </summary>
        /// <value>
        /// The layout image.
        /// </value>
        public Image LayoutImage { get; set; }

        /// <summary>
        /// Gets the controls.
        /// </summary>
        /// <value>
        /// The controls.
        /// </value>
        public Dictionary<ElvetixControlID, ElvetixControlLayoutProperties> Controls
        {
            get
            {
                return _hshControlLayouts;
            }
        }

        /// <summary>
        /// Gets the grids.
        /// </summary>
        /// <value>
        /// The grids.
        /// </value>
        public Dictionary<GridID, ElvetixGridProperties> Grids
        {
            get
            {
                return _hshGrids;
            }
        }

        /// <summary>
        /// Gets the tab controls.
        /// </summary>
        /// <value>
        /// The tab controls.
        /// </value>
        public Dictionary<TabControlID, TabControlProperties> TabControls
        {
            get
            {
                return _hshTabControls;
            }
        }

        /// <summary>
        /// Gets the splitters.
        /// </summary>
        /// <value>
        /// The splitters.
        /// </value>
        public Dictionary<SplitterControlID, SplitterControlProperties> Splitters
        {
            get
            {
                return _hshSplitters;
            }
        }

        #endregion Properties
        #endregion Accessor Methods

        #region Public Methods

        /// <summary>
        /// Merges the specified layout in this layout.
        /// </summary>
        /// <param name="layout">The layout.</param>
        public void Merge(ElvetixLayout layout)
        {
            if (layout == null)
            {
                throw new ArgumentNullException("layout");
            }

            // Take the dock layout if none is set.
            if (String.IsNullOrEmpty(this.DockLayout))
            {
                // An existing non-empty dock layout always wins; the source's value is taken only
                // when this one is null or empty.
                this.DockLayout = layout.DockLayout;
            }

            // Control layouts are not merged field by field: an entry already here is kept whole
            // and the source entry is ignored.
            foreach (KeyValuePair<ElvetixControlID, ElvetixControlLayoutProperties> pair in layout.Controls)
            {
                if (!Controls.ContainsKey(pair.Key))
                {
                    Controls.Add(pair.Key, new ElvetixControlLayoutProperties(pair.Value));
                }
            }

            // Grid, tab and splitter entries present in both layouts are merged with this layout
            // as the destination.
            MergeDictionaries<GridID, ElvetixGridProperties>(this.Grids, layout.Grids);
            MergeDictionaries<TabControlID, TabControlProperties>(this.TabControls, layout.TabControls);
            MergeDictionaries<SplitterControlID, SplitterControlProperties>(this.Splitters, layout.Splitters);
        }

        #region Layout Capture / Apply

        /// <summary>
        /// Merges two dictionaries, if a key exists in both, it calls the Merge method of
        /// the value to properly merge them.
        /// </summary>
        /// <typeparam name="TId">The type of the id.</typeparam>
        /// <typeparam name="TProp">The type of the prop.</typeparam>
        /// <param name="hshDestination">The HSH destination.</param>
        /// <param name="hshSource">The HSH source.</param>
        private void MergeDictionaries<TId, TProp>(Dictionary<TId, TProp> hshDestination, Dictionary<TId, TProp> hshSource) where TProp : IElvetixMergeable<TProp>
        {
            // Keys missing from the destination get a fresh copy, so later merges into the
            // destination never change the source's values.
            foreach (KeyValuePair<TId, TProp> pair in hshSource)
            {
                if (hshDestination.ContainsKey(pair.Key))
                {
                    // Exists in both
                    hshDestination[pair.Key].Merge(pair.Value);
                }
                else
                {
                    // TProp must have a public constructor taking a TProp; if it lacks one, this
                    // throws at runtime, since the generic constraint cannot express it.
                    hshDestination.Add(pair.Key, (TProp)Activator.CreateInstance(typeof(TProp), pair.Value));
                }
            }
        }

        /// <summary>
        /// Retrieves what settings were captured in a layout.
        /// </summary>
        /// <returns></returns>
        public LayoutCaptureSettings GetCapturedSettings()
        {
            LayoutCaptureSettings settings = new LayoutCaptureSettings();

            // ControlLayout is reported only when at least one control entry exists; an empty
            // dictionary reports nothing.
            if (Controls.Count > 0)
            {
                settings.ControlLayout = true;
            }

            // A null or empty DockLayout counts as not captured.
            if (!String.IsNullOrEmpty(DockLayout))
            {
                settings.DockLayout = true;
            }

            // Each grid, tab and splitter reports its own captured settings under the same key;
            // these loops add to fresh settings, so no key repeats.
            foreach (KeyValuePair<GridID, ElvetixGridProperties> pair in Grids)
            {
                settings.GridSettings.Add(pair.Key, pair.Value.GetCapturedSettings());
            }

            foreach (KeyValuePair<TabControlID, TabControlProperties> pair in TabControls)
            {
                settings.TabSettings.Add(pair.Key, pair.Value.GetCapturedSettings());
            }

            foreach (KeyValuePair<SplitterControlID, SplitterControlProperties> pair in Splitters)
            {
                settings.SplitterSettings.Add(pair.Key, pair.Value.GetCapturedSettings());
            }

            return settings;
        }
        #endregion Layout Capture / Apply

        #endregion Public Methods


        #region Members

        /// <summary>
        /// The control layouts dictionary.
        /// </summary>
        private Dictionary<ElvetixControlID, ElvetixControlLayoutProperties> _hshControlLayouts;

        /// <summary>
        /// The GridID dictionary.
        /// </summary>
        private Dictionary<GridID, ElvetixGridProperties> _hshGrids;

        /// <summary>
        /// The IDs hash for tab controls.
        /// </summary>
        private Dictionary<TabControlID, TabControlProperties> _hshTabControls;

        /// <summary>
        /// The splitter control IDs.
        /// </summary>
        private Dictionary<SplitterControlID, SplitterControlProperties> _hshSplitters;
        #endregion Members
    }
}
