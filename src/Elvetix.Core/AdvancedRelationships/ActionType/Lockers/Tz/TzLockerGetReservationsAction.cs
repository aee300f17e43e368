/*
 * Declares a reservation-lookup action with three settings: an integer service account id, a user
 * id and an output variable name. All three are stored as named entries through the inherited
 * GetProperty and SetProperty; the id is written as text and parsed back with Convert.ToInt32 on
 * each read, so non-numeric stored text throws FormatException.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Tz
{
    [AdvRelAction(AdvRelsActionType.TzLockerGetReservations, "TZ Locker Get Reservations Action", "This will get existing locker reservations for a user.", Group = "Lockers/TZ")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class TzLockerGetReservationsAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int TzLockerApiServiceAccountId
        {
            get { return Convert.ToInt32(GetProperty("TzLockerApiServiceAccountId", "0")); }
            set { SetProperty("TzLockerApiServiceAccountId", value.ToString()); }
        }

        [SerializableProperty]
        public string UserId
        {
            get { return GetProperty("UserId", null); }
            set { SetProperty("UserId", value); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
    }
}
