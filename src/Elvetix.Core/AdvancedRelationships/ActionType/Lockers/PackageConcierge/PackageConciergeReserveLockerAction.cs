/*
 * Holds the settings of a Package Concierge locker reservation action as named string entries kept
 * through the inherited GetProperty and SetProperty. It is tagged for both the desktop and mobile
 * manifest screen contexts and the "Lockers/PackageConcierge" group. Only the service account id
 * is typed, converted between int and text on each access. Every other setting, including the
 * dimensions and the flag-like values, stays text.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PackageConcierge;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PackageConcierge
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.PackageConciergeReserveLocker, "Reserve Locker", "This will reserve a locker.", Group = "Lockers/PackageConcierge")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ManifestScreens)]
    public class PackageConciergeReserveLockerAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int PackageConciergeLockerApiServiceAccountId
        {
            // A stored "7" reads as 7 and a null string reads as 0; empty or non-numeric text
            // makes Convert.ToInt32 throw FormatException.
            get { return Convert.ToInt32(GetProperty("PackageConciergeLockerApiServiceAccountId", "0")); }
            // Stored as decimal text, so the value round-trips through the getter.
            set { SetProperty("PackageConciergeLockerApiServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            // Returned as stored, with null as the default given to GetProperty.
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string LocationId
        {
            get { return GetProperty("LocationId", null); }
            set { SetProperty("LocationId", value); }
        }
        [SerializableProperty]
        public string KioskId
        {
            get { return GetProperty("KioskId", null); }
            set { SetProperty("KioskId", value); }
        }
        [SerializableProperty]
        public string RecipientName
        {
            get { return GetProperty("RecipientName", null); }
            set { SetProperty("RecipientName", value); }
        }
        [SerializableProperty]
        public string ClientRefId
        {
            get { return GetProperty("ClientRefId", null); }
            set { SetProperty("ClientRefId", value); }
        }
        [SerializableProperty]
        public string DimensionParse
        {
            // Kept as text next to Height, Width and Depth; this class sets up no relation between
            // them.
            get { return GetProperty("DimensionParse", null); }
            set { SetProperty("DimensionParse", value); }
        }
        [SerializableProperty]
        public string Height
        {
            // Dimension values are not parsed here, so text such as "12.5" or "12 in" is accepted
            // as given, and no unit or range is checked.
            get { return GetProperty("Height", null); }
            set { SetProperty("Height", value); }
        }
        [SerializableProperty]
        public string Width
        {
            get { return GetProperty("Width", null); }
            set { SetProperty("Width", value); }
        }
        [SerializableProperty]
        public string Depth
        {
            get { return GetProperty("Depth", null); }
            set { SetProperty("Depth", value); }
        }
        [SerializableProperty]
        public string DepositCode
        {
            // DepositCode, PickupCode and PickupCancelCode are three separate strings, and nothing
            // here requires them to differ or to be present.
            get { return GetProperty("DepositCode", null); }
            set { SetProperty("DepositCode", value); }
        }
        [SerializableProperty]
        public string PickupCode
        {
            get { return GetProperty("PickupCode", null); }
            set { SetProperty("PickupCode", value); }
        }
        [SerializableProperty]
        public string PickupCancelCode
        {
            get { return GetProperty("PickupCancelCode", null); }
            set { SetProperty("PickupCancelCode", value); }
        }
        [SerializableProperty]
        public string AdaWheelchair
        {
            // Held as a string rather than a bool, so any text is accepted and this class does no
            // true/false conversion.
            get { return GetProperty("AdaWheelchair", null); }
            set { SetProperty("AdaWheelchair", value); }
        }
        [SerializableProperty]
        public string DoNotCheckAvailability
        {
            // Handled the same way as AdaWheelchair: the flag-like value is passed through
            // untouched as text.
            get { return GetProperty("DoNotCheckAvailability", null); }
            set { SetProperty("DoNotCheckAvailability", value); }
        }
    }
}
