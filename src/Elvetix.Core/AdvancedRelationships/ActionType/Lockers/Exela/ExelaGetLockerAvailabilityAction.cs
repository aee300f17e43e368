/*
 * Describes a saved action for getting Exela locker usage: its attributes supply the action type,
 * title, description, group, and desktop and mobile manifest screen contexts, and each setting is
 * kept as a string through GetProperty and SetProperty under a key equal to the property's name.
 */
using System;
using System.Windows.Forms;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Exela {
    [AdvRelAction(AdvRelsActionType.ExelaGetLockerAvailability,
    "Get Locker Use",
    "This will get the Exela locker usage.",
    Group = "Lockers/Exela")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [Elvetix.Core.AdvancedRelationships.Mobile.MobileAdvRelAction(Elvetix.Core.AdvancedRelationships.Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject()]
    public class ExelaGetLockerAvailabilityAction : AdvRelActionJson {

        [SerializableProperty]
        public int ExelaLockerApiServiceAccountId {
            get {
                // Convert.ToInt32 gives 0 for a null string and throws FormatException for text
                // that is not a whole number.
                return Convert.ToInt32(GetProperty("ExelaLockerApiServiceAccountId", "0"));
            }
            set {
                // Stored as text, so 42 is saved as "42" and read back as 42 by the getter.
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

        public ExelaGetLockerAvailabilityAction() {
        }
    }
}
