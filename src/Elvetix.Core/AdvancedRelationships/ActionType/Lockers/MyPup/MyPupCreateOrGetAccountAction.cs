/*
 * Describes a saved action that creates or gets a MyPup locker user account from contact,
 * language, address and pickup-point settings. Its attributes supply the action type, title,
 * description, the "Lockers/MyPup" group and the manifest screen contexts on desktop and mobile.
 * Each setting is stored through GetProperty and SetProperty under a key equal to its property
 * name, and only the account id is converted between int and string.
 */
using System;
using System.Windows.Forms;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.MyPup {
    [AdvRelAction(AdvRelsActionType.MyPupLockerCreateOrGetAccount,
    "Create or Get Account",
    "This will create or get a MyPup locker user account.",
    Group = "Lockers/MyPup")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [Elvetix.Core.AdvancedRelationships.Mobile.MobileAdvRelAction(Elvetix.Core.AdvancedRelationships.Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]

    [SerializableObject()]
    public class MyPupCreateOrGetAccountAction : AdvRelActionJson {

        public MyPupCreateOrGetAccountAction() {
        }

        [SerializableProperty]
        public int MyPupLockerApiServiceAccountId {
            get {
                // Parsed on every read: a null stored string gives 0, and text like "12a" throws
                // FormatException from Convert.ToInt32.
                return Convert.ToInt32(GetProperty("MyPupLockerApiServiceAccountId", "0"));
            }
            set {
                SetProperty("MyPupLockerApiServiceAccountId", value.ToString());
            }
        }

        [SerializableProperty]
        public string OutputVariable {
            get {
                // OutputVariable holds only a name as a string; nothing in this class writes a
                // result to it.
                return GetProperty("OutputVariable");
            }
            set {
                SetProperty("OutputVariable", value);
            }
        }


        [SerializableProperty]
        public string EmailAddress {
            get {
                // Email, phone and names are kept as given; no format check or trimming is done
                // here.
                return GetProperty("EmailAddress");
            }
            set {
                SetProperty("EmailAddress", value);
            }
        }

        [SerializableProperty]
        public string PhoneNumber {
            get {
                return GetProperty("PhoneNumber");
            }
            set {
                SetProperty("PhoneNumber", value);
            }
        }

        [SerializableProperty]
        public string FirstName {
            get {
                return GetProperty("FirstName");
            }
            set {
                SetProperty("FirstName", value);
            }
        }

        [SerializableProperty]
        public string LastName {
            get {
                return GetProperty("LastName");
            }
            set {
                SetProperty("LastName", value);
            }
        }

        [SerializableProperty]
        public string PickupPointUID {
            get {
                // The key is spelled "PickupPointUID" with upper-case UID, unlike the "PupUid" and
                // "ShipmentUid" keys in the other MyPup actions; getter and setter must keep the
                // same spelling.
                return GetProperty("PickupPointUID");
            }
            set {
                SetProperty("PickupPointUID", value);
            }
        }

        [SerializableProperty]
        public string LanguageCode {
            get {
                // LanguageCode and CountryCode are free strings; nothing here restricts them to a
                // code list.
                return GetProperty("LanguageCode");
            }
            set {
                SetProperty("LanguageCode", value);
            }
        }

        /// <summary>
        /// Street name, number, mailbox, city and country code are separate keys, so each part is
        /// stored and read independently.
        /// </summary>
        [SerializableProperty]
        public string StreetName {
            get {
                return GetProperty("StreetName");
            }
            set {
                SetProperty("StreetName", value);
            }
        }

        [SerializableProperty]
        public string StreetNo {
            get {
                return GetProperty("StreetNo");
            }
            set {
                SetProperty("StreetNo", value);
            }
        }

        [SerializableProperty]
        public string Mailbox {
            get {
                return GetProperty("Mailbox");
            }
            set {
                SetProperty("Mailbox", value);
            }
        }

        [SerializableProperty]
        public string City {
            get {
                return GetProperty("City");
            }
            set {
                SetProperty("City", value);
            }
        }

        [SerializableProperty]
        public string CountryCode {
            get {
                return GetProperty("CountryCode");
            }
            set {
                SetProperty("CountryCode", value);
            }
        }
    }
}
