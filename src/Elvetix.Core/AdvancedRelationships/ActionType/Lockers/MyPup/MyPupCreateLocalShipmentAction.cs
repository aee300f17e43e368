/*
 * Describes a saved action that creates or gets a MyPup local shipment: attributes give its action
 * type, title, description, the "Lockers/MyPup" group and manifest screen contexts on desktop and
 * mobile. All settings, including the account id, are held as strings through GetProperty and
 * SetProperty, each under a key equal to its property name; only the account id is converted, to
 * an int, on the way in and out.
 */
using System;
using System.Windows.Forms;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.MyPup {
    [AdvRelAction(AdvRelsActionType.MyPupLockerCreateLocalShipment,
    "Create Local Shipment",
    "This will create or get a MyPup local shipment.",
    Group = "Lockers/MyPup")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [Mobile.MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject()]
    public class MyPupCreateLocalShipmentAction : AdvRelActionJson {

        public MyPupCreateLocalShipmentAction() {
        }

        [SerializableProperty]
        public int MyPupLockerApiServiceAccountId {
            get {
                // A null stored string reads as 0, since Convert.ToInt32 maps a null string to 0;
                // non-numeric text throws FormatException.
                return Convert.ToInt32(GetProperty("MyPupLockerApiServiceAccountId", "0"));
            }
            set {
                // Written with int.ToString, so a negative id such as -5 is stored as "-5" and
                // parses back unchanged.
                SetProperty("MyPupLockerApiServiceAccountId", value.ToString());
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

        /// <summary>
        /// FromUserUid and ToUserUid use separate keys; swapping a key in either getter or setter
        /// would read one user's uid as the other's.
        /// </summary>
        [SerializableProperty]
        public string FromUserUid {
            get {
                return GetProperty("FromUserUid");
            }
            set {
                SetProperty("FromUserUid", value);
            }
        }

        [SerializableProperty]
        public string ToUserUid {
            get {
                return GetProperty("ToUserUid");
            }
            set {
                SetProperty("ToUserUid", value);
            }
        }

        [SerializableProperty]
        public string PupUid {
            get {
                return GetProperty("PupUid");
            }
            set {
                SetProperty("PupUid", value);
            }
        }

        /// <summary>
        /// ReferenceNo and ReferenceCodeNo use distinct keys that differ only by "Code"; a typo
        /// merging them would make both properties share one stored value.
        /// </summary>
        [SerializableProperty]
        public string ReferenceNo {
            get {
                return GetProperty("ReferenceNo");
            }
            set {
                SetProperty("ReferenceNo", value);
            }
        }

        [SerializableProperty]
        public string ReferenceCodeNo {
            get {
                return GetProperty("ReferenceCodeNo");
            }
            set {
                SetProperty("ReferenceCodeNo", value);
            }
        }

        [SerializableProperty]
        public string Description {
            get {
                return GetProperty("Description");
            }
            set {
                SetProperty("Description", value);
            }
        }

        /// <summary>
        /// The three dimensions are strings, so units and number format are whatever the caller
        /// stores; no conversion or check happens here.
        /// </summary>
        [SerializableProperty]
        public string DimensionWidth {
            get {
                return GetProperty("DimensionWidth");
            }
            set {
                SetProperty("DimensionWidth", value);
            }
        }

        [SerializableProperty]
        public string DimensionHeight {
            get {
                return GetProperty("DimensionHeight");
            }
            set {
                SetProperty("DimensionHeight", value);
            }
        }

        [SerializableProperty]
        public string DimensionLength {
            get {
                return GetProperty("DimensionLength");
            }
            set {
                SetProperty("DimensionLength", value);
            }
        }

        /// <summary>
        /// Kept as a string even though the name suggests a flag. The setter stores
        /// the value as given, like the other string settings.
        /// </summary>
        [SerializableProperty]
        public string AllowLargerLockers {
            get {
                // Read back exactly as stored, with no parse to bool.
                return GetProperty("AllowLargerLockers");
            }
            set {
                SetProperty("AllowLargerLockers", value);
            }
        }
    }
}
