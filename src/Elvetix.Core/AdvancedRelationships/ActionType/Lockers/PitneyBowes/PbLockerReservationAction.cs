/*
 * Holds the settings of a Pitney Bowes locker reservation action through the inherited GetProperty
 * and SetProperty, tagged for the desktop manifest screen context. It carries the availability
 * action's locker bank key, size, receiver code and department code under the same keys. It adds a
 * locker number, a carrier tracking number and SystemGeneratedID. Only the account id is converted
 * between int and text.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.PbLockerReservation, "Pitney Bowes Locker Reservation", "This will block the locker from being available for any other packages", Group = "Lockers/Pitney Bowes")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class PbLockerReservationAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int PbLockerApiServiceAccountId
        {
            // Convert.ToInt32 turns "21" into 21 and null into 0. It throws FormatException on
            // text that is not a number and OverflowException past the int range.
            get { return Convert.ToInt32(GetProperty("PbLockerApiServiceAccountId", "0")); }
            // Stored as decimal text.
            set { SetProperty("PbLockerApiServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string LockerBankKey
        {
            get { return GetProperty("LockerBankKey", null); }
            set { SetProperty("LockerBankKey", value); }
        }
        [SerializableProperty]
        public string LockerNumber
        {
            // LockerNumber is kept as text, so nothing here checks that it is numeric or that it
            // belongs to the locker bank.
            get { return GetProperty("LockerNumber", null); }
            set { SetProperty("LockerNumber", value); }
        }
        [SerializableProperty]
        public string LockerSize
        {
            get { return GetProperty("LockerSize", null); }
            set { SetProperty("LockerSize", value); }
        }
        [SerializableProperty]
        public string ReceiverCode
        {
            get { return GetProperty("ReceiverCode", null); }
            set { SetProperty("ReceiverCode", value); }
        }
        [SerializableProperty]
        public string DepartmentCode
        {
            get { return GetProperty("DepartmentCode", null); }
            set { SetProperty("DepartmentCode", value); }
        }
        [SerializableProperty]
        public string CarrierTrackingNumber
        {
            get { return GetProperty("CarrierTrackingNumber", null); }
            set { SetProperty("CarrierTrackingNumber", value); }
        }
        [SerializableProperty]
        public string SystemGeneratedID
        {
            // Passed through unchanged like the other strings, with null as the getter default.
            get { return GetProperty("SystemGeneratedID", null); }
            set { SetProperty("SystemGeneratedID", value); }
        }
    }
}
