/*
 * Holds the settings of a Pitney Bowes locker availability action through the inherited
 * GetProperty and SetProperty, tagged for the desktop manifest screen context. The account id is
 * converted between int and text on each access. The locker bank key, locker size, receiver code
 * and department code are strings, under the same keys the reservation action uses for the same
 * data.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.PbLockerAvailability, "Pitney Bowes Locker Availability", "This will get the locker availability of you Pitney Bowes Intelligent Lockers system.", Group = "Lockers/Pitney Bowes")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class PbLockerAvailabilityAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int PbLockerApiServiceAccountId
        {
            // Null text reads as 0 and "5" reads as 5, while non-numeric text throws
            // FormatException.
            get { return Convert.ToInt32(GetProperty("PbLockerApiServiceAccountId", "0")); }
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
        public string LockerSize
        {
            // LockerSize is free text here, and it is not checked against any list of allowed
            // sizes.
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
    }
}
