/*
 * Per-user client settings for the speed console: host, port, protocol, authentication and UI
 * state. Each property reads and writes the base class indexer under a key equal to its own name,
 * and the SettingsProvider attribute names the provider class that loads and saves the values.
 */
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Configuration;
using Elvetix.Core.Configuration.Providers;

namespace Elvetix.Core.Configuration.AppSettings
{
    [SettingsProvider(typeof(ZenneRixClientAppSettingsProvider))]
    public class SpeedConsoleAppSettings : ZenneRixClientAppSettingsBase
    {
        public SpeedConsoleAppSettings()
            : base()
        {
        }

        /// <summary>
        /// Passes the given assembly to the base class; the parameterless constructor passes
        /// nothing.
        /// </summary>
        public SpeedConsoleAppSettings(Assembly speedConsoleAppExe)
            : base(speedConsoleAppExe)
        {
        }

        /// <summary>
        /// User-scoped, so each user keeps their own value; the default text "server" applies until
        /// a value is saved.
        /// </summary>
        [UserScopedSetting()]
        [DefaultSettingValue("server")]
        public string Host
        {
            get
            {
                return ((string)(this["Host"]));
            }
            set
            {
                this["Host"] = value;
            }
        }

        /// <summary>
        /// The int cast unboxes the stored object, so the value held under "Port" must already be
        /// an int; the default text "443" is converted to 443.
        /// </summary>
        [UserScopedSetting()]
        [DefaultSettingValue("443")]
        public int Port
        {
            get
            {
                return ((int)(this["Port"]));
            }
            set
            {
                this["Port"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue("1")]
        public int Protocol
        {
            get
            {
                return ((int)(this["Protocol"]));
            }
            set
            {
                this["Protocol"] = value;
            }
        }

        /// <summary>
        /// A null default leaves the value null until it is set, so readers must handle a missing
        /// principal name.
        /// </summary>
        [UserScopedSetting()]
        [DefaultSettingValue(null)]
        public string ServerPrincipalName
        {
            get
            {
                return ((string)(this["ServerPrincipalName"]));
            }
            set
            {
                this["ServerPrincipalName"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue("0")]
        public int LastProfileUsed
        {
            get
            {
                return ((int)(this["LastProfileUsed"]));
            }
            set
            {
                this["LastProfileUsed"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue("0")]
        public int AuthType
        {
            get
            {
                return ((int)(this["AuthType"]));
            }
            set
            {
                this["AuthType"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue("0")]
        public int SplitterLocation
        {
            get
            {
                return ((int)(this["SplitterLocation"]));
            }
            set
            {
                this["SplitterLocation"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue("0")]
        public int Theme
        {
            get
            {
                return ((int)(this["Theme"]));
            }
            set
            {
                this["Theme"] = value;
            }
        }

        [UserScopedSetting()]
        [DefaultSettingValue(null)]
        public string Language
        {
            get
            {
                return ((string)(this["Language"]));
            }
            set
            {
                this["Language"] = value;
            }
        }

        /// <summary>
        /// Adds no steps beyond the base Upgrade.
        /// </summary>
        public override void Upgrade()
        {
            base.Upgrade();
        }
    }
}
