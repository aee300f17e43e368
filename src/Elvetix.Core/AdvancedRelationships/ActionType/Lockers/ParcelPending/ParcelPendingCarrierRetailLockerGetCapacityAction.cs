/*
 * Holds the settings of a Parcel Pending carrier/retail get-capacity action. These are a service
 * account id, converted between int and text on each access, plus an output variable name and a
 * locker id kept as strings through the inherited GetProperty and SetProperty.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.ParcelPendingCarrierRetailLockerGetCapacity, "Parcel Pending Carrier/Retail - Get Capacity", "This will get the capacity.", Group = "Lockers/Parcel Pending")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class ParcelPendingCarrierRetailLockerGetCapacityAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int LockerServiceAccountId
        {
            // Null stored text reads as 0; non-numeric text makes Convert.ToInt32 throw
            // FormatException.
            get { return Convert.ToInt32(GetProperty("LockerServiceAccountId", "0")); }
            set { SetProperty("LockerServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string LockerId
        {
            // Returned as stored, or as the null default handed to GetProperty.
            get { return GetProperty("LockerId", null); }
            set { SetProperty("LockerId", value); }
        }
    }
}
