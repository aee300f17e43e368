/*
 * Declares a locker-usage lookup action with four settings: an integer service account id, an
 * output variable name, a tenant id and a cube id. All are named entries reached through the
 * inherited GetProperty and SetProperty.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Lockers.VarioCube
{
    [AdvRelAction(AdvRelsActionType.VarioCubeGetLockerUse, "Get Locker Use", "This will get the VarioCube locker usage.", Group = "Lockers/VarioCube")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class VarioCubeGetLockerUseAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int VarioCubeLockerApiServiceAccountId
        {
            // Written with value.ToString() and parsed back with Convert.ToInt32 on each read; "0"
            // is the default argument, and non-numeric stored text throws FormatException.
            get { return Convert.ToInt32(GetProperty("VarioCubeLockerApiServiceAccountId", "0")); }
            set { SetProperty("VarioCubeLockerApiServiceAccountId", value.ToString()); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }

        [SerializableProperty]
        public string TenantId
        {
            get { return GetProperty("TenantId", null); }
            set { SetProperty("TenantId", value); }
        }

        [SerializableProperty]
        public string CubeId
        {
            get { return GetProperty("CubeId", null); }
            set { SetProperty("CubeId", value); }
        }
    }
}
