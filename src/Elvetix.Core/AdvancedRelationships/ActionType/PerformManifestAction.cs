/*
 * Action for manifest screens that names one manifest operation to perform. The choice is kept as
 * a JSON-backed "Action" property rather than in a Misc slot. The enum gives display descriptions
 * for the operations and adds alias names that reuse the values of earlier members, so stored text
 * in either spelling reads back as the same operation.
 */
using System;
using System.ComponentModel;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.PerformManifestAction, "Perform Manifest Action", "This will perform the specified action on the manifest such as clearing it.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class PerformManifestAction : AdvRelActionJson
    {
        /// <summary>
        /// None is what an unset action reads as. The aliases add no new values: parsing
        /// "SelectAll" yields SelectAllAssets. A value turned back into text may therefore come out
        /// under either of its names, and both names parse back to the same value.
        /// </summary>
        public enum ManifestAction
        {
            None,

            [Description("Select First Asset")]
            SelectFirstAsset,

            [Description("Select Next Asset")]
            SelectNextAsset,

            [Description("Select Last Asset")]
            SelectLastAsset,

            [Description("Clear Asset Selection")]
            ClearAssetSelection,

            [Description("Delete Asset")]
            DeleteAsset,

            [Description("Edit Asset Details")]
            EditAssetDetails,

            [Description("Select All Assets")]
            SelectAllAssets,

            [Description("Submit Manifest")]
            SubmitManifest,

            [Description("Clear All")]
            ClearAll,

            [Description("Show Asset Manifest")]
            AssetManifestView,

            [Description("Show To-Do List")]
            ToDosListView,

            [Description("Show Dashboard")]
            DashboardView,

            [Description("Show Dock")]
            DockView,

            // Other names of the members above, as the client parts spell them.
            ClearAllSelectedByUser = ClearAssetSelection,
            DeleteSelectedAssets = DeleteAsset,
            SelectAll = SelectAllAssets,
            SetSelectedFirstAssetInManifest = SelectFirstAsset,
            SetSelectedLastAssetInManifest = SelectLastAsset
        }

        [SerializableProperty]
        public PerformManifestAction.ManifestAction Action
        {
            get
            {
                // A missing or empty entry means no operation has been chosen.
                string value = GetProperty("Action", null);
                if (string.IsNullOrEmpty(value))
                {
                    return PerformManifestAction.ManifestAction.None;
                }
                // Parsing ignores case, so "clearall" and "ClearAll" both give ClearAll.
                // Enum.Parse also accepts numeric text, and text that names no member throws.
                return (PerformManifestAction.ManifestAction)Enum.Parse(typeof(PerformManifestAction.ManifestAction), value, true);
            }
            set
            {
                // The action is stored by name rather than by number, so stored text only reads
                // back while the member names stay the same.
                SetProperty("Action", value.ToString());
            }
        }
    }
}
