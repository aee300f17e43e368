/*
 * Holds the settings of a Pitney Bowes add/edit-user action through the inherited GetProperty and
 * SetProperty, tagged for the desktop manifest screen context under "Lockers/Pitney Bowes". The
 * service account id is converted between int and text on each access. The user's contact details,
 * enabled flag, receiver code and site code are strings passed through unchanged, with null as the
 * getter default.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PitneyBowes
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.PbLockerAddEditUser, "Pitney Bowes Add/Edit User", "This will block the locker from being available for any other packages", Group = "Lockers/Pitney Bowes")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    public class PbLockerAddEditUserAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int PbLockerApiServiceAccountId
        {
            // A stored "8" reads as 8 and null reads as 0; non-numeric text throws FormatException
            // from Convert.ToInt32.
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
        public string EmailAddress
        {
            // Contact fields are not validated here, and any text, including an empty string, is
            // accepted.
            get { return GetProperty("EmailAddress", null); }
            set { SetProperty("EmailAddress", value); }
        }
        [SerializableProperty]
        public string FirstName
        {
            get { return GetProperty("FirstName", null); }
            set { SetProperty("FirstName", value); }
        }
        [SerializableProperty]
        public string LastName
        {
            get { return GetProperty("LastName", null); }
            set { SetProperty("LastName", value); }
        }
        [SerializableProperty]
        public string CellPhone
        {
            get { return GetProperty("CellPhone", null); }
            set { SetProperty("CellPhone", value); }
        }
        [SerializableProperty]
        public string Enabled
        {
            // Enabled is a string, not a bool, so this class does no true/false parsing.
            get { return GetProperty("Enabled", null); }
            set { SetProperty("Enabled", value); }
        }
        [SerializableProperty]
        public string ReceiverCode
        {
            // ReceiverCode uses the same key name as in the Pitney Bowes availability and
            // reservation actions; SiteCode appears only in this action.
            get { return GetProperty("ReceiverCode", null); }
            set { SetProperty("ReceiverCode", value); }
        }
        [SerializableProperty]
        public string SiteCode
        {
            get { return GetProperty("SiteCode", null); }
            set { SetProperty("SiteCode", value); }
        }
    }
}
