/*
 * Holds the settings of a Parcel Pending carrier/retail reserve-locker action through the
 * inherited GetProperty and SetProperty, tagged for the desktop manifest screen context. It takes
 * the same parcel, box and customer settings, under the same keys, as the announce-locker action,
 * but uses DeviceCode in place of DeviceAlias. The account id is converted between int and text;
 * the rest stay strings.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.ParcelPendingCarrierRetailReserveLocker, "Parcel Pending Carrier/Retail - Reserve Locker", "Reserves a Locker.", Group = "Lockers/Parcel Pending")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class ParcelPendingCarrierRetailReserveLockerAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int LockerServiceAccountId
        {
            // A stored "3" reads as 3 and null reads as 0; empty or non-numeric text throws
            // FormatException from Convert.ToInt32.
            get { return Convert.ToInt32(GetProperty("LockerServiceAccountId", "0")); }
            // Stored as decimal text, so reads round-trip.
            set { SetProperty("LockerServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string DeviceCode
        {
            // Uses its own key, distinct from the DeviceAlias key of the announce-locker action.
            get { return GetProperty("DeviceCode", null); }
            set { SetProperty("DeviceCode", value); }
        }
        [SerializableProperty]
        public string LogisticianCode
        {
            get { return GetProperty("LogisticianCode", null); }
            set { SetProperty("LogisticianCode", value); }
        }
        [SerializableProperty]
        public string BoxRequestedCode
        {
            // The code and the size of the requested box are independent strings, with no check
            // that they match.
            get { return GetProperty("BoxRequestedCode", null); }
            set { SetProperty("BoxRequestedCode", value); }
        }
        [SerializableProperty]
        public string BoxRequestedSize
        {
            get { return GetProperty("BoxRequestedSize", null); }
            set { SetProperty("BoxRequestedSize", value); }
        }
        [SerializableProperty]
        public string ParcelBarcode
        {
            get { return GetProperty("ParcelBarcode", null); }
            set { SetProperty("ParcelBarcode", value); }
        }
        [SerializableProperty]
        public string ParcelNumber
        {
            get { return GetProperty("ParcelNumber", null); }
            set { SetProperty("ParcelNumber", value); }
        }
        [SerializableProperty]
        public string ParcelShipperReference
        {
            get { return GetProperty("ParcelShipperReference", null); }
            set { SetProperty("ParcelShipperReference", value); }
        }
        [SerializableProperty]
        public string CustomerLastname
        {
            // Customer fields are passed through as text with null as the default, and nothing
            // here validates the email or phone format.
            get { return GetProperty("CustomerLastname", null); }
            set { SetProperty("CustomerLastname", value); }
        }
        [SerializableProperty]
        public string CustomerFirstname
        {
            get { return GetProperty("CustomerFirstname", null); }
            set { SetProperty("CustomerFirstname", value); }
        }
        [SerializableProperty]
        public string CustomerEmail
        {
            get { return GetProperty("CustomerEmail", null); }
            set { SetProperty("CustomerEmail", value); }
        }
        [SerializableProperty]
        public string CustomerPhoneNumber
        {
            get { return GetProperty("CustomerPhoneNumber", null); }
            set { SetProperty("CustomerPhoneNumber", value); }
        }
    }
}
