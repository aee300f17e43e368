/*
 * Holds the settings of a Parcel Pending announce-locker action as named entries through the
 * inherited GetProperty and SetProperty. It is tagged for the desktop manifest screen context
 * under "Lockers/Parcel Pending". The locker service account id is converted between int and text
 * on each access. The remaining settings are strings passed through unchanged, with null as their
 * getter default.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.ParcelPendingAnnounceLocker, "Parcel Pending - Announce Locker", "Announces a Locker.", Group = "Lockers/Parcel Pending")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class ParcelPendingAnnounceLockerAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int LockerServiceAccountId
        {
            // Convert.ToInt32 parses the stored text on every read: "15" reads as 15 and null
            // reads as 0, while non-numeric text throws FormatException.
            get { return Convert.ToInt32(GetProperty("LockerServiceAccountId", "0")); }
            // Stored as the int's decimal text.
            set { SetProperty("LockerServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string DeviceAlias
        {
            get { return GetProperty("DeviceAlias", null); }
            set { SetProperty("DeviceAlias", value); }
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
            // BoxRequestedCode and BoxRequestedSize are separate strings, and nothing here checks
            // that they agree.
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
            // ParcelBarcode, ParcelNumber and ParcelShipperReference are kept apart, and none of
            // them has a format check.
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
            // The key strings keep the lowercase n of Lastname and Firstname, so the getter and
            // setter literals must stay identical when either is edited.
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
            // Email and phone are accepted as given, with no format check in this class.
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
