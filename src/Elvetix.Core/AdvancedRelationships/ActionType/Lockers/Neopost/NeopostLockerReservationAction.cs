/*
 * Holds the settings of a Neopost locker reservation action as named entries read and written
 * through the inherited GetProperty and SetProperty. Its attributes tag it with an action type, a
 * display name, a description, the "Lockers/Neopost" group and the desktop manifest screen
 * context. Every property except NeopostLockerApiServiceAccountId is a string passed through
 * unchanged, with null handed to GetProperty as the default. The account id is converted between
 * int and text on each access. The getter and setter of each property share one key literal, so
 * renaming a key means changing both.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Neopost;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Neopost
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.NeopostLockerReservation, "Neopost Locker Reservation", "This will register the locker.", Group = "Lockers/Neopost")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class NeopostLockerReservationAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int NeopostLockerApiServiceAccountId
        {
            // The stored text is parsed on every read with Convert.ToInt32, with "0" handed to
            // GetProperty as the default. A stored "42" reads as 42 and a null string reads as 0.
            // Empty or non-numeric text throws FormatException, and text beyond the int range
            // throws OverflowException.
            get { return Convert.ToInt32(GetProperty("NeopostLockerApiServiceAccountId", "0")); }
            // Written back as the int's decimal text, so setting 42 stores "42" and the next read
            // returns 42 again.
            set { SetProperty("NeopostLockerApiServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            // Returns the text unchanged; null is the default handed to GetProperty, so callers
            // must allow for a null result.
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string LockerCode
        {
            get { return GetProperty("LockerCode", null); }
            set { SetProperty("LockerCode", value); }
        }
        [SerializableProperty]
        public string TrackingNumber
        {
            get { return GetProperty("TrackingNumber", null); }
            set { SetProperty("TrackingNumber", value); }
        }
        [SerializableProperty]
        public string BarcodeNumber
        {
            get { return GetProperty("BarcodeNumber", null); }
            set { SetProperty("BarcodeNumber", value); }
        }
        [SerializableProperty]
        public string ShipperReference
        {
            get { return GetProperty("ShipperReference", null); }
            set { SetProperty("ShipperReference", value); }
        }
        [SerializableProperty]
        public string BoxSize
        {
            get { return GetProperty("BoxSize", null); }
            set { SetProperty("BoxSize", value); }
        }
        [SerializableProperty]
        public string ComfortZone
        {
            get { return GetProperty("ComfortZone", null); }
            set { SetProperty("ComfortZone", value); }
        }
        [SerializableProperty]
        public string ProductName
        {
            get { return GetProperty("ProductName", null); }
            set { SetProperty("ProductName", value); }
        }
        [SerializableProperty]
        public string ConsigneeFirstName
        {
            // The four consignee fields are independent strings, and nothing here checks that an
            // email or phone number is well formed or that any of them is filled.
            get { return GetProperty("ConsigneeFirstName", null); }
            set { SetProperty("ConsigneeFirstName", value); }
        }
        [SerializableProperty]
        public string ConsigneeLastName
        {
            get { return GetProperty("ConsigneeLastName", null); }
            set { SetProperty("ConsigneeLastName", value); }
        }
        [SerializableProperty]
        public string ConsigneeEmailAddress
        {
            get { return GetProperty("ConsigneeEmailAddress", null); }
            set { SetProperty("ConsigneeEmailAddress", value); }
        }
        [SerializableProperty]
        public string ConsigneeMobilePhoneNumber
        {
            get { return GetProperty("ConsigneeMobilePhoneNumber", null); }
            set { SetProperty("ConsigneeMobilePhoneNumber", value); }
        }
        [SerializableProperty]
        public string CarrierName
        {
            // CarrierName and CarrierCode are stored under separate keys, and this class keeps no
            // link between them.
            get { return GetProperty("CarrierName", null); }
            set { SetProperty("CarrierName", value); }
        }
        [SerializableProperty]
        public string CarrierCode
        {
            get { return GetProperty("CarrierCode", null); }
            set { SetProperty("CarrierCode", value); }
        }

    }
}
