/*
 * Declares the per-screen settings a client implementation exposes as readable and writable
 * properties. Item-variable defaults and required flags are reached through methods keyed by
 * item-variable number. Nothing here sets defaults or checks ranges, such as for copy counts.
 */
namespace Elvetix.Core.Configuration.Settings
{
    public interface IClientPerScreenSettings
    {
        /// <summary>
        /// The int? members, such as this layout and the three label ids, can be null, while
        /// NumberOfLabelCopies and PrintManifestCopies are plain ints that cannot be.
        /// </summary>
        int? DefaultScreenLayout { get; set; }
        string DefaultStatus { get; set; }
        bool PrintLabelEnabled { get; set; }
        int? LabelId { get; set; }
        int? HeaderLabelId { get; set; }
        int? FooterLabelId { get; set; }
        string LabelPrinter { get; set; }
        bool ParentIdEnabled { get; set; }
        int NumberOfLabelCopies { get; set; }
        string InitialFocusField { get; set; }
        bool ApplyItemVarsToAllItems { get; set; }
        bool LookupItemVarValuesEnabled { get; set; }
        CarrierRelRequirementType CarrierRelRequirement { get; set; }
        bool AutoGenerateAssetOnTabPress { get; set; }
        ProhibitAssetType ProhibitAssets { get; set; }
        bool LookupDestinationEnabled { get; set; }
        string ScreenName { get; set; }
        string DefaultCurrentId { get; set; }
        string CurrentIdText { get; set; }
        bool ManifestReportEnabled { get; set; }
        int? AlternateManifestReportId { get; set; }
        int ManifestReportFormat { get; set; }
        /// <summary>
        /// Item variables are reached by number through method pairs rather than properties, so
        /// each implementation decides what an unknown number returns.
        /// </summary>
        string GetDefaultItemVarValue(int itemVarNum);
        void SetDefaultItemVarValue(int itemVarNum, string value);

        bool GetRequiredItemVar(int itemVarNum);
        void SetRequiredItemVar(int itemVarNum, bool bRequired);
        int[] StatusIdList { get; set; }
        bool SignatureRequired { get; set; }
        bool PhotoRequired { get; set; }
        bool SingleItemModeEnabled { get; set; }
        bool PrintManifestSilentlyEnabled { get; set; }

        int PrintManifestCopies { get; set; }

        string ManifestPrinterName { get; set; }
    }
}
