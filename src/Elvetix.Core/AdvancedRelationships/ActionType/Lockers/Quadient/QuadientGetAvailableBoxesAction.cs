/*
 * Holds the settings of a Quadient get-available-boxes action through the inherited GetProperty
 * and SetProperty, tagged for both the desktop and mobile manifest screen contexts. The account id
 * is converted between int and text on each access. The device code, logistician code and device
 * alias stay strings, with null as the getter default.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Quadient;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.Quadient
{
    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.QuadientGetAvailableBoxes, "Get Available Boxes", "This will get the available boxes.", Group = "Lockers/Quadient")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ManifestScreens)]
    public class QuadientGetAvailableBoxesAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int QuadientLockerApiServiceAccountId
        {
            // Null text reads as 0, and non-numeric text throws FormatException.
            get { return Convert.ToInt32(GetProperty("QuadientLockerApiServiceAccountId", "0")); }
            set { SetProperty("QuadientLockerApiServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string DeviceCode
        {
            get { return GetProperty("DeviceCode", null); }
            set { SetProperty("DeviceCode", value); }
        }
        [SerializableProperty]
        public string LogisticianCode
        {
            get { return GetProperty("LogisticianCode", null); }
            set { SetProperty("LogisticianCode", value); }
        }
        [SerializableProperty]
        public string DeviceAlias
        {
            get { return GetProperty("DeviceAlias", null); }
            set { SetProperty("DeviceAlias", value); }
        }

        /// <summary>
        /// Does nothing beyond the implicit base constructor call, so a new instance starts with
        /// whatever the base class sets up, and its settings come from the setters afterwards.
        /// </summary>
        public QuadientGetAvailableBoxesAction()
        {
        }
    }
}
