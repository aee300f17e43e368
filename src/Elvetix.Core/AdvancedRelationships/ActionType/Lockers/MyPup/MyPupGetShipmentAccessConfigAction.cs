/*
 * Describes a saved action that gets shipment access information for a MyPup shipment; its
 * attributes give the action type, title, description, group, and desktop and mobile manifest
 * screen contexts, and its four settings live under keys equal to their property names.
 */
using System;
using System.Windows.Forms;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.MyPup {
    [AdvRelAction(AdvRelsActionType.MyPupLockerGetShipmentAccessConfig,
    "Get Shipment Access Config",
    "This gets shipment information for a MyPup shipment.",
    Group = "Lockers/MyPup")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [Elvetix.Core.AdvancedRelationships.Mobile.MobileAdvRelAction(Elvetix.Core.AdvancedRelationships.Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject()]
    public class MyPupGetShipmentAccessConfigAction : AdvRelActionJson {

        public MyPupGetShipmentAccessConfigAction() {
        }

        [SerializableProperty]
        public int MyPupLockerApiServiceAccountId {
            get {
                // A null stored string reads as 0; non-numeric text throws FormatException on each
                // read.
                return Convert.ToInt32(GetProperty("MyPupLockerApiServiceAccountId", "0"));
            }
            set {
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

        [SerializableProperty]
        public string ShipmentUid {
            get {
                // ShipmentUid is held as text and passed on as is; nothing here checks that it
                // names an existing shipment.
                return GetProperty("ShipmentUid");
            }
            set {
                SetProperty("ShipmentUid", value);
            }
        }

        [SerializableProperty]
        public string Usage {
            get {
                // Usage is a free string with no fixed set of values in this class.
                return GetProperty("Usage");
            }
            set {
                SetProperty("Usage", value);
            }
        }
    }
}
