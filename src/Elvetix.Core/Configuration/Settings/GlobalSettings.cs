/*
 * Exposes global configuration rows from a DataTable as typed properties, each reading and writing
 * the inherited indexer under a GlobalSettingsKey value. The constructor hands the table to
 * ZenneRixSettingsBase with no profile ID, the global description set from SettingHelper, and the
 * names of the columns holding each row's key and value. Every getter casts the object the indexer
 * returns to the property's declared type, so that object must already be of that type for a read
 * to succeed.
 */
using Elvetix.Core.Configuration.Providers;
using System.Configuration;
using System.Data;

namespace Elvetix.Core.Configuration.Settings
{
    public class GlobalSettings : ZenneRixSettingsBase<GlobalSettingsKey>
    {
        /// <summary>
        /// Passes null for the profile ID and for the last column-name argument, which
        /// KioskPrintAgentSettings fills with a profile ID and the Setting_VarId column. The key
        /// and value columns are given as literal strings here, not through a schema enum.
        /// </summary>
        public GlobalSettings(DataTable dtGlobalConfig) :
            base(null, SettingHelper.GetGlobalSettingDescriptions(), dtGlobalConfig, "Setting_Key_String", "Setting_Value", null)
        {
        }     

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.DesktopClientClickOnceUrl)]
        [DefaultSettingValue(null)]
        public string DesktopClickOnceUri
        {
            // A string cast of a null entry returns null, so this matches the null default
            // declared above without throwing.
            get { return (string)this[GlobalSettingsKey.DesktopClientClickOnceUrl]; }
            set { this[GlobalSettingsKey.DesktopClientClickOnceUrl] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.ManagementClickOnceUrl)]
        [DefaultSettingValue(null)]
        public string ManagementClickOnceUri
        {
            get { return (string)this[GlobalSettingsKey.ManagementClickOnceUrl]; }
            set { this[GlobalSettingsKey.ManagementClickOnceUrl] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.ManagementConsoleIdleLogout)]
        [DefaultSettingValue("10")]
        public int ManagementConsoleIdleLogoutMinutes
        {
            // Unboxing to int throws if the indexer yields null or a value of another type, for
            // example the default text "10" if it were returned unconverted.
            get { return (int)this[GlobalSettingsKey.ManagementConsoleIdleLogout]; }
            set { this[GlobalSettingsKey.ManagementConsoleIdleLogout] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.DefaultProfileId)]
        [DefaultSettingValue(null)]
        public int? DefaultProfileID
        {
            // Casting to int? turns a null entry into null instead of throwing, which lets the
            // null default read back cleanly.
            get { return (int?)this[GlobalSettingsKey.DefaultProfileId]; }
            set { this[GlobalSettingsKey.DefaultProfileId] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.MobileConfigurationAccess)]
        [DefaultSettingValue("0")]
        public int MobileConfigurationAccess
        {
            get { return (int)this[GlobalSettingsKey.MobileConfigurationAccess]; }
            set { this[GlobalSettingsKey.MobileConfigurationAccess] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.BarcodeGeneratorServiceUrl)]
        [DefaultSettingValue(null)]
        public string BarcodeGeneratorServiceUrl
        {
            get { return (string)this[GlobalSettingsKey.BarcodeGeneratorServiceUrl]; }
            set { this[GlobalSettingsKey.BarcodeGeneratorServiceUrl] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.CustomVersion)]
        [DefaultSettingValue("0")]
        public CustomVersion CustomVersion
        {
            // The cast succeeds only for a boxed CustomVersion or a boxed value of its underlying
            // type; the default "0" is written as text.
            get { return (CustomVersion)this[GlobalSettingsKey.CustomVersion]; }
            set { this[GlobalSettingsKey.CustomVersion] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.SystemUserPasswordCompatibility)]
        [DefaultSettingValue("2")]
        public int SystemUserPasswordCompatibility
        {
            get { return (int)this[GlobalSettingsKey.SystemUserPasswordCompatibility]; }
            set { this[GlobalSettingsKey.SystemUserPasswordCompatibility] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.SystemUserPasswordHashCost)]
        [DefaultSettingValue("100")]
        public int SystemUserPasswordHashCost
        {
            get { return (int)this[GlobalSettingsKey.SystemUserPasswordHashCost]; }
            set { this[GlobalSettingsKey.SystemUserPasswordHashCost] = value; }
        }
        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.AndroidClientVersion)]
        [DefaultSettingValue(null)]
        public string AndroidClientVersion
        {
            get { return (string)this[GlobalSettingsKey.AndroidClientVersion]; }
            set { this[GlobalSettingsKey.AndroidClientVersion] = value; }
        }

        [Setting()]
        [Descriptions.ZenneRixSetting(GlobalSettingsKey.SweepsManagementEnabled)]
        [DefaultSettingValue("false")]
        public bool SweepsManagementEnabled
        {
            // The default is the text "false", but the (bool) unbox needs a boxed bool, so a null
            // or string entry would throw here.
            get { return (bool)this[GlobalSettingsKey.SweepsManagementEnabled]; }
            set { this[GlobalSettingsKey.SweepsManagementEnabled] = value; }
        }

    }
}
