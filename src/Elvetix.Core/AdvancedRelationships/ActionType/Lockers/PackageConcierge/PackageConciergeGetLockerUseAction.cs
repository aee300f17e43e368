/*
 * Holds the settings of a Package Concierge get-locker-use action as named properties through the
 * inherited GetProperty and SetProperty. It also owns a static table that turns locker size ids
 * into size labels. The static constructor fills the table once, before GetLockerSizeById is first
 * used, and after that the table is only read.
 */
using System;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PackageConcierge;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.PackageConcierge
{

    [SerializableObject]
    [AdvRelAction(AdvRelsActionType.PackageConciergeGetLockerUse, "Get Locker Use", "This will get the Package Concierge locker usage.", Group = "Lockers/PackageConcierge")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.ManifestScreens)]
    public class PackageConciergeGetLockerUseAction : AdvRelActionJson
    {

        private static System.Collections.Generic.Dictionary<int, string> _lockerSizeMap;
        static PackageConciergeGetLockerUseAction()
        {
            _lockerSizeMap = new System.Collections.Generic.Dictionary<int, string>();
            //And the locker size options are XS through L.
            //The Locker Sizes are: XS, S, S/M, M, M/L, and L
            _lockerSizeMap.Add(1, "XS");
            // Dictionary.Add throws on a repeated key, so a new size needs an id that is not
            // already in use.
            _lockerSizeMap.Add(2, "S");
            _lockerSizeMap.Add(3, "S/M");
            _lockerSizeMap.Add(4, "M");
            _lockerSizeMap.Add(5, "M/L");
            _lockerSizeMap.Add(6, "L");
        }

        /// <summary>
        /// Maps an id to its label: 3 gives "S/M" and 6 gives "L". Any id outside 1 to 6, such as 0
        /// or 7, gives null instead of throwing.
        /// </summary>
        public static string GetLockerSizeById(int id)
        {
            if (!_lockerSizeMap.ContainsKey(id))
            {
                return null;
            }
            return _lockerSizeMap[id];
        }

        [SerializableProperty]
        public int PackageConciergeServiceAccountId
        {
            // Parsed with Convert.ToInt32 on each read: null text gives 0, and non-numeric text
            // throws FormatException.
            get { return Convert.ToInt32(GetProperty("PackageConciergeServiceAccountId", "0")); }
            set { SetProperty("PackageConciergeServiceAccountId", value.ToString()); }
        }
        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
        [SerializableProperty]
        public string OwnerId
        {
            get { return GetProperty("OwnerId", null); }
            set { SetProperty("OwnerId", value); }
        }

       
    }
}
