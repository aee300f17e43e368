/*
 * Declares the settings of an action that creates or updates a locker order: an integer service
 * account id, an output variable name and string fields for the order, recipient, terminal, PIN,
 * reserved boxes and collect and return time windows. Each property is a named entry in the store
 * reached through the inherited GetProperty and SetProperty; only the account id is converted,
 * from text to int on read.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ValriNex
{
    [AdvRelAction(AdvRelsActionType.ValriNexAddLockerOrder, "Add Locker Order", "This will create/update a ValriNex locker order.", Group = "Lockers/ValriNex")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class ValriNexAddLockerOrderAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int ValriNexLockerApiServiceAccountId
        {
            // Convert.ToInt32 parses the stored text on each read, with "0" as the default
            // argument, and throws FormatException on non-numeric text.
            get { return Convert.ToInt32(GetProperty("ValriNexLockerApiServiceAccountId", "0")); }
            set { SetProperty("ValriNexLockerApiServiceAccountId", value.ToString()); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }

        [SerializableProperty]
        public string OrderId
        {
            get { return GetProperty("OrderId", null); }
            set { SetProperty("OrderId", value); }
        }
        /// <summary>
        /// From here to the end, properties carry no SerializableProperty attribute, unlike the
        /// three above, yet still read and write the same keyed store.
        /// </summary>
        public string Barcode
        {
            get { return GetProperty("Barcode", null); }
            set { SetProperty("Barcode", value); }
        }
        public string RecipientName
        {
            get { return GetProperty("RecipientName", null); }
            set { SetProperty("RecipientName", value); }
        }
        public string RecipientPhone
        {
            get { return GetProperty("RecipientPhone", null); }
            set { SetProperty("RecipientPhone", value); }
        }
        public string TerminalId
        {
            get { return GetProperty("TerminalId", null); }
            set { SetProperty("TerminalId", value); }
        }
        public string Pin
        {
            get { return GetProperty("Pin", null); }
            set { SetProperty("Pin", value); }
        }
        /// <summary>
        /// ReservedBoxesIndex is a single string, not a number or list; any splitting or conversion
        /// is left to whatever reads it.
        /// </summary>
        public string ReservedBoxesIndex
        {
            get { return GetProperty("ReservedBoxesIndex", null); }
            set { SetProperty("ReservedBoxesIndex", value); }
        }
        public string ReservedBoxesBarcode
        {
            get { return GetProperty("ReservedBoxesBarcode", null); }
            set { SetProperty("ReservedBoxesBarcode", value); }
        }
        /// <summary>
        /// The four time-window values are raw strings; no time parsing or after/before ordering
        /// check happens in this class.
        /// </summary>
        public string CollectAfterTime
        {
            get { return GetProperty("CollectAfterTime", null); }
            set { SetProperty("CollectAfterTime", value); }
        }
        public string CollectBeforeTime
        {
            get { return GetProperty("CollectBeforeTime", null); }
            set { SetProperty("CollectBeforeTime", value); }
        }
        public string ReturnAfterTime
        {
            get { return GetProperty("ReturnAfterTime", null); }
            set { SetProperty("ReturnAfterTime", value); }
        }
        public string ReturnBeforeTime
        {
            get { return GetProperty("ReturnBeforeTime", null); }
            set { SetProperty("ReturnBeforeTime", value); }
        }
    }
}
