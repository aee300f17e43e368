namespace Elvetix.Core
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Intra.Core.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static string AdvRelPerformActionDescriptions {
            get {
                return ResourceManager.GetString("AdvRelPerformActionDescriptions", resourceCulture);
            }
        }
        
        internal static string mobile_automation_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_automation_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_client_global_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_client_global_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_client_profile_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_client_profile_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_deliver_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_deliver_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_kiosk_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_kiosk_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_pickup_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_pickup_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_receive_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_receive_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_sort_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_sort_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string mobile_web_process_setting_descriptions {
            get {
                return ResourceManager.GetString("mobile_web_process_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string CellCarrierEmailToSmsGateways {
            get {
                return ResourceManager.GetString("CellCarrierEmailToSmsGateways", resourceCulture);
            }
        }
        
        internal static string desktop_client_setting_descriptions {
            get {
                return ResourceManager.GetString("desktop_client_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string ExternalCarrierShipmentTrackers {
            get {
                return ResourceManager.GetString("ExternalCarrierShipmentTrackers", resourceCulture);
            }
        }
        
        internal static string global_setting_descriptions {
            get {
                return ResourceManager.GetString("global_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string GlobalConfigMerge_template {
            get {
                return ResourceManager.GetString("GlobalConfigMerge_template", resourceCulture);
            }
        }
        
        internal static string IntraAccessFunctionsList {
            get {
                return ResourceManager.GetString("IntraAccessFunctionsList", resourceCulture);
            }
        }
        
        internal static string kiosk_client_setting_descriptions {
            get {
                return ResourceManager.GetString("kiosk_client_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string kioskprintagent_client_setting_descriptions {
            get {
                return ResourceManager.GetString("kioskprintagent_client_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string profile_setting_descriptions {
            get {
                return ResourceManager.GetString("profile_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string ZenneRixMobileSettingsMap {
            get {
                return ResourceManager.GetString("ZenneRixMobileSettingsMap", resourceCulture);
            }
        }
        
        internal static string web_client_setting_descriptions {
            get {
                return ResourceManager.GetString("web_client_setting_descriptions", resourceCulture);
            }
        }
        
        internal static string WindowsTimeZoneLookup {
            get {
                return ResourceManager.GetString("WindowsTimeZoneLookup", resourceCulture);
            }
        }
    }
}
