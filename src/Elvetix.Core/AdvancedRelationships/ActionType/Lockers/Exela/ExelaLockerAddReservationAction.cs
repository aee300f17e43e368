/*
 * Describes a saved action for reserving an Exela locker, tagged the same way as the usage action
 * but with its own action type, and adding Size and Code settings; every setting goes through
 * GetProperty and SetProperty with its own name as the key.
 */
using System;
using System.Windows.Forms;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Exela {
    [AdvRelAction(AdvRelsActionType.ExelaAddLockerReservation,
    "Reserve Locker",
    "This will add a locker reservation.",
    Group = "Lockers/Exela")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [Elvetix.Core.AdvancedRelationships.Mobile.MobileAdvRelAction(Elvetix.Core.AdvancedRelationships.Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject()]
    public class ExelaLockerAddReservationAction : AdvRelActionJson {

        [SerializableProperty]
        public int ExelaLockerApiServiceAccountId {
            get {
                // Parsing happens on every read, so a stored value such as "abc" makes this getter
                // throw FormatException, not the setter.
                return Convert.ToInt32(GetProperty("ExelaLockerApiServiceAccountId", "0"));
            }
            set {
                SetProperty("ExelaLockerApiServiceAccountId", value.ToString());
            }
        }

        [SerializableProperty]
        public string OutputVariable {
            get {
                return GetProperty("OutputVariable");
            }
            set {
                SetProperty("OutputVariable", value);
            }
        }

        [SerializableProperty]
        public string LockerBank {
            get {
                return GetProperty("LockerBank");
            }
            set {
                SetProperty("LockerBank", value);
            }
        }

        [SerializableProperty]
        public string Size {
            // Size and Code are plain strings; nothing here checks them against a list of sizes or
            // any format.
            get {
                return GetProperty("Size");
            }
            set {
                SetProperty("Size", value);
            }
        }

        [SerializableProperty]
        public string Code {
            get {
                return GetProperty("Code");
            }
            set {
                // Each setter must use the same key as its getter, or the saved value would not be
                // read back.
                SetProperty("Code", value);
            }
        }

        public ExelaLockerAddReservationAction() {
        }
    }
}
