/*
 * Declares the settings of a locker-reservation announcement action: one integer service account
 * id plus string fields for the logistician, device, requested box, parcel, customer and two PIN
 * codes. Every property reads and writes a named entry through GetProperty and SetProperty
 * inherited from AdvRelActionJson, so the class holds no fields of its own. The id is kept as text
 * and converted on each read, while the string properties pass values through unchanged with null
 * as the default argument.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Quadient
{
    /// <summary>
    /// The attributes register the action under its action type with a display name, description
    /// and group, and tag it with the ManifestScreens context for both desktop and mobile.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.QuadientAnnounceLockerReservation, "Announce Locker Reservation", "This will announce a locker reservation.", Group = "Lockers/Quadient")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class QuadientAnnounceLockerReservationAction : AdvRelActionJson
    {
        /// <summary>
        /// Stored as text via value.ToString() and parsed back with Convert.ToInt32 on every read,
        /// with "0" as the default argument; stored text that is not a valid integer makes
        /// Convert.ToInt32 throw FormatException.
        /// </summary>
        [SerializableProperty]
        public int QuadientLockerApiServiceAccountId
        {
            get { return Convert.ToInt32(GetProperty("QuadientLockerApiServiceAccountId", "0")); }
            set { SetProperty("QuadientLockerApiServiceAccountId", value.ToString()); }
        }

        /// <summary>
        /// Each getter and setter pair uses the same literal key, which matches the property name;
        /// changing one key without the other would make a set value unreadable by its get.
        /// </summary>
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }

        [SerializableProperty]
        public string LogisticianCode
        {
            get { return GetProperty("LogisticianCode", null); }
            set { SetProperty("LogisticianCode", value); }
        }
        [SerializableProperty]
        public string DeviceAlias
        {
            get { return GetProperty("DeviceAlias", null); }
            set { SetProperty("DeviceAlias", value); }
        }
        [SerializableProperty]
        public string DeviceCode
        {
            get { return GetProperty("DeviceCode", null); }
            set { SetProperty("DeviceCode", value); }
        }
        [SerializableProperty]
        public string LogisticianName
        {
            get { return GetProperty("LogisticianName", null); }
            set { SetProperty("LogisticianName", value); }
        }
        /// <summary>
        /// Box code and size are both plain strings; no size value is validated or converted here.
        /// </summary>
        [SerializableProperty]
        public string BoxRequestedCode
        {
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
        public string ParcelBarcode
        {
            get { return GetProperty("ParcelBarcode", null); }
            set { SetProperty("ParcelBarcode", value); }
        }
        [SerializableProperty]
        public string CustomerLastName
        {
            get { return GetProperty("CustomerLastName", null); }
            set { SetProperty("CustomerLastName", value); }
        }
        [SerializableProperty]
        public string CustomerFirstName
        {
            get { return GetProperty("CustomerFirstName", null); }
            set { SetProperty("CustomerFirstName", value); }
        }

        [SerializableProperty]
        public string CustomerMail
        {
            get { return GetProperty("CustomerMail", null); }
            set { SetProperty("CustomerMail", value); }
        }
        [SerializableProperty]
        public string CustomerPhoneNumber
        {
            get { return GetProperty("CustomerPhoneNumber", null); }
            set { SetProperty("CustomerPhoneNumber", value); }
        }
        [SerializableProperty]
        public string CustomerNumber
        {
            get { return GetProperty("CustomerNumber", null); }
            set { SetProperty("CustomerNumber", value); }
        }
        /// <summary>
        /// The two PIN codes are independent string entries; nothing here checks their format or
        /// that they differ.
        /// </summary>
        [SerializableProperty]
        public string CredentialPinCode1
        {
            get { return GetProperty("CredentialPinCode1", null); }
            set { SetProperty("CredentialPinCode1", value); }
        }
        [SerializableProperty]
        public string CredentialPinCode2
        {
            get { return GetProperty("CredentialPinCode2", null); }
            set { SetProperty("CredentialPinCode2", value); }
        }
    }
}
