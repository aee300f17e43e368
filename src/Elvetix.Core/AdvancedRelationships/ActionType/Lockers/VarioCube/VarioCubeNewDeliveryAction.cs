/*
 * Declares the settings of an action that creates a new locker delivery: an integer service
 * account id, an output variable name and a tenant id, followed by string fields for the locker
 * bank, sender contact, callback address, foreign id, recipient, destination and storage. Every
 * property is a named entry in the keyed store reached through the inherited GetProperty and
 * SetProperty. Only the account id is converted, from stored text to int on each read; all others
 * pass strings through with null as the default argument.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.VarioCube
{
    [AdvRelAction(AdvRelsActionType.VarioCubeNewDelivery, "New Delivery", "This will get the create a new VarioCube delivery.", Group = "Lockers/VarioCube")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class VarioCubeNewDeliveryAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int VarioCubeLockerApiServiceAccountId
        {
            // Convert.ToInt32 parses the stored text on every read, so a value that is not a valid
            // integer throws FormatException.
            get { return Convert.ToInt32(GetProperty("VarioCubeLockerApiServiceAccountId", "0")); }
            set { SetProperty("VarioCubeLockerApiServiceAccountId", value.ToString()); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }

        [SerializableProperty]
        public string TenantId
        {
            get { return GetProperty("TenantId", null); }
            set { SetProperty("TenantId", value); }
        }

        /// <summary>
        /// From LockerBank onward the properties carry no SerializableProperty attribute, unlike
        /// the three above, though they use the same keyed store.
        /// </summary>
        public string LockerBank
        {
            get { return GetProperty("LockerBank", null); }
            set { SetProperty("LockerBank", value); }
        }
        public string Email
        {
            get { return GetProperty("Email", null); }
            set { SetProperty("Email", value); }
        }
        public string Name
        {
            get { return GetProperty("Name", null); }
            set { SetProperty("Name", value); }
        }
        public string Phone
        {
            get { return GetProperty("Phone", null); }
            set { SetProperty("Phone", value); }
        }
        /// <summary>
        /// The callback address is stored as an unchecked string; nothing here validates it as a
        /// URI.
        /// </summary>
        public string CallbackUrl
        {
            get { return GetProperty("CallbackUrl", null); }
            set { SetProperty("CallbackUrl", value); }
        }
        public string ForeignId
        {
            get { return GetProperty("ForeignId", null); }
            set { SetProperty("ForeignId", value); }
        }
        public string RecipientEmail
        {
            get { return GetProperty("RecipientEmail", null); }
            set { SetProperty("RecipientEmail", value); }
        }
        public string RecipientPhone
        {
            get { return GetProperty("RecipientPhone", null); }
            set { SetProperty("RecipientPhone", value); }
        }
        /// <summary>
        /// The pickup key and the storage key and code are separate entries with distinct keys;
        /// setting one does not touch the others.
        /// </summary>
        public string RecipientPickupKey
        {
            get { return GetProperty("RecipientPickupKey", null); }
            set { SetProperty("RecipientPickupKey", value); }
        }
        public string RecipientId
        {
            get { return GetProperty("RecipientId", null); }
            set { SetProperty("RecipientId", value); }
        }
        public string RecipientName
        {
            get { return GetProperty("RecipientName", null); }
            set { SetProperty("RecipientName", value); }
        }
        public string DestinationDescription
        {
            get { return GetProperty("DestinationDescription", null); }
            set { SetProperty("DestinationDescription", value); }
        }
        public string DestinationName
        {
            get { return GetProperty("DestinationName", null); }
            set { SetProperty("DestinationName", value); }
        }
        public string StorageKey
        {
            get { return GetProperty("StorageKey", null); }
            set { SetProperty("StorageKey", value); }
        }
        /// <summary>
        /// StorageTimeMax is kept as text, so any unit or numeric range is applied by whatever
        /// reads it, not here.
        /// </summary>
        public string StorageTimeMax
        {
            get { return GetProperty("StorageTimeMax", null); }
            set { SetProperty("StorageTimeMax", value); }
        }
        public string StorageCode
        {
            get { return GetProperty("StorageCode", null); }
            set { SetProperty("StorageCode", value); }
        }
    }
}
