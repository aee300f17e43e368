/*
 * Declares the settings of an action that creates or updates a last-mile locker order, all as
 * string entries in the keyed store reached through the inherited GetProperty and SetProperty.
 * Unlike the other locker actions here, it has no service account id; a site key string is its
 * only account-like setting. Each getter returns the stored string, with null as the default
 * argument and no conversion.
 */
using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ValriNex
{
    [AdvRelAction(AdvRelsActionType.ValriNexLastMileCreateOrder, "Create LastMile Order", "Creates or updates a ValriNex LastMile locker order.", Group = "Lockers/ValriNex")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class ValriNexLastMileCreateOrderAction : AdvRelActionJson
    {
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }

        [SerializableProperty]
        public string SiteKey
        {
            get { return GetProperty("SiteKey", null); }
            set { SetProperty("SiteKey", value); }
        }
        [SerializableProperty]
        public string OrderId
        {
            get { return GetProperty("OrderId", null); }
            set { SetProperty("OrderId", value); }
        }
        [SerializableProperty]
        public string Status
        {
            get { return GetProperty("Status", null); }
            set { SetProperty("Status", value); }
        }
        [SerializableProperty]
        public string TerminalIds
        {
            get { return GetProperty("TerminalIds", null); }
            set { SetProperty("TerminalIds", value); }
        }
        /// <summary>
        /// The PIN passes through as plain text with no length or digit check.
        /// </summary>
        [SerializableProperty]
        public string Pin
        {
            get { return GetProperty("Pin", null); }
            set { SetProperty("Pin", value); }
        }
        /// <summary>
        /// Day counts are kept as strings, so a value such as "7" stays text until a caller
        /// converts it; non-numeric text is not rejected here.
        /// </summary>
        [SerializableProperty]
        public string RemovalExpirationInDays
        {
            get { return GetProperty("RemovalExpirationInDays", null); }
            set { SetProperty("RemovalExpirationInDays", value); }
        }
        [SerializableProperty]
        public string ReservedBoxLabel
        {
            get { return GetProperty("ReservedBoxLabel", null); }
            set { SetProperty("ReservedBoxLabel", value); }
        }
        [SerializableProperty]
        public string Barcode
        {
            get { return GetProperty("Barcode", null); }
            set { SetProperty("Barcode", value); }
        }
        /// <summary>
        /// Same as RemovalExpirationInDays: stored as text with no numeric check.
        /// </summary>
        [SerializableProperty]
        public string SlotEndInDays
        {
            get { return GetProperty("SlotEndInDays", null); }
            set { SetProperty("SlotEndInDays", value); }
        }
        [SerializableProperty]
        public string SlotName
        {
            get { return GetProperty("SlotName", null); }
            set { SetProperty("SlotName", value); }
        }
    }
}
