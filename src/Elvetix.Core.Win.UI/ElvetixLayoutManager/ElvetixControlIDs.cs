/*
 * Numeric IDs for layout-managed controls, with alias names that share the values of the primary
 * members. Implicit members count up from None = 0, so AssetID is 1 and HistoryVar is 13, while
 * explicit values start new runs.
 */
using Elvetix.Contracts.Data.Asset;
using System;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum ElvetixControlIDs
    {
        None,

        /// <summary>
        /// Tagged with ElvetixControlInfoAttribute for DesktopClientProcessType.ReceiveUpdate;
        /// ManifestCountLabel and Fenvivik_PoLineItemControl also name the Main container.
        /// </summary>
        [ElvetixControlInfoAttribute(DesktopClientProcessType.ReceiveUpdate)] AssetID,
        Multiples,
        CustomCarrier,
        ParentID,
        SubmitButton,
        ClearAllButton,
        ManifestControl,
        ManifestModeLabel,
        Status,
        CurrentID,

        [ElvetixControlInfoAttribute(DesktopClientProcessType.ReceiveUpdate, ElvetixControlContainerID.Main)] ManifestCountLabel,
        ItemVar,
        HistoryVar,

        /// <summary>
        /// Setting 100 keeps this value clear of the obsolete ranges, and ItemVar1 must restate 21
        /// or it would become 101.
        /// </summary>
        [ElvetixControlInfoAttribute(DesktopClientProcessType.ReceiveUpdate, ElvetixControlContainerID.Main)] Fenvivik_PoLineItemControl = 100,
        /// <summary>
        /// ItemVar1–20 take 21–40 and HistoryVar1–10 take 51–60, so an eighth new implicit member
        /// after HistoryVar would be 21.
        /// </summary>
        [Obsolete] ItemVar1 = 21,
        [Obsolete] ItemVar2,
        [Obsolete] ItemVar3,
        [Obsolete] ItemVar4,
        [Obsolete] ItemVar5,
        [Obsolete] ItemVar6,
        [Obsolete] ItemVar7,
        [Obsolete] ItemVar8,
        [Obsolete] ItemVar9,
        [Obsolete] ItemVar10,
        [Obsolete] ItemVar11,
        [Obsolete] ItemVar12,
        [Obsolete] ItemVar13,
        [Obsolete] ItemVar14,
        [Obsolete] ItemVar15,
        [Obsolete] ItemVar16,
        [Obsolete] ItemVar17,
        [Obsolete] ItemVar18,
        [Obsolete] ItemVar19,
        [Obsolete] ItemVar20,
        [Obsolete] HistoryVar1 = 51,
        [Obsolete] HistoryVar2,
        [Obsolete] HistoryVar3,
        [Obsolete] HistoryVar4,
        [Obsolete] HistoryVar5,
        [Obsolete] HistoryVar6,
        [Obsolete] HistoryVar7,
        [Obsolete] HistoryVar8,
        [Obsolete] HistoryVar9,
        [Obsolete] HistoryVar10,

        // Names the VB screens use (IntraControlIDs).
        ItemVars = ItemVar,
        /// <summary>
        /// Because aliases share values, Enum.ToString on such a value may return either name, so
        /// compare by value.
        /// </summary>
        isctAsset = AssetID,
        isctMultiples = Multiples,
        isctCCControl = CustomCarrier,
        isctParent = ParentID,
        IsctSubmitButton = SubmitButton,
        IsctClearAllButton = ClearAllButton,
        IsctReceiveSortControl = ManifestControl,
        isctModeLabel = ManifestModeLabel,
        isctStatus = Status,
        isctCurrentLocation = CurrentID,
        isctManifestCount = ManifestCountLabel,
        isctFenvivikPoLineItemControl = Fenvivik_PoLineItemControl,
    }
}
