/*
 * Declares a purchase-order lookup action with three settings: an integer service account id, a
 * purchase order number and an output variable name.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Services.Blackboard
{
    [AdvRelAction(AdvRelsActionType.CoupaGetPoData, "Get Purchase Order", "This will get purchase order data from the Coupa PO API.", Group = "Services/Coupa")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class CoupaGetPoDataAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int CoupaPoServiceAccountId
        {
            // The id is written with value.ToString() and read back through Convert.ToInt32, with
            // "0" as the default argument; the order number stays a plain string, so leading zeros
            // are kept.
            get { return Convert.ToInt32(GetProperty("CoupaPoServiceAccountId", "0")); }
            set { SetProperty("CoupaPoServiceAccountId", value.ToString()); }
        }

        [SerializableProperty]
        public string PoNumber
        {
            get { return GetProperty("PoNumber", null); }
            set { SetProperty("PoNumber", value); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
    }
}
