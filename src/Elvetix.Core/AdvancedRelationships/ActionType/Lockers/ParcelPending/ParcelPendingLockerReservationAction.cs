/*
 * Holds the settings of a Parcel Pending locker reservation action through the inherited
 * GetProperty and SetProperty, tagged for the desktop manifest screen context. It has an int
 * service account id, converted to and from text on each access. Its ids and numbers are strings
 * passed through unchanged.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.ParcelPending
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.ParcelPendingLockerReservation, "Parcel Pending Locker Reservation", "This will register the locker.", Group = "Lockers/Parcel Pending")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class ParcelPendingLockerReservationAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int LockerServiceAccountId
        {
            // Convert.ToInt32 reads "12" as 12 and a null string as 0, and throws FormatException
            // on non-numeric text.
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
        public string RecipientId
        {
            // RecipientId and LockerId are strings, so no numeric form is required or checked.
            get { return GetProperty("RecipientId", null); }
            set { SetProperty("RecipientId", value); }
        }
        [SerializableProperty]
        public string LockerId
        {
            get { return GetProperty("LockerId", null); }
            set { SetProperty("LockerId", value); }
        }
        [SerializableProperty]
        public string TrackingNumber
        {
            // Both numbers stay text and are not parsed.
            get { return GetProperty("TrackingNumber", null); }
            set { SetProperty("TrackingNumber", value); }
        }
        [SerializableProperty]
        public string ReferenceNumber
        {
            get { return GetProperty("ReferenceNumber", null); }
            set { SetProperty("ReferenceNumber", value); }
        }
    }
}
