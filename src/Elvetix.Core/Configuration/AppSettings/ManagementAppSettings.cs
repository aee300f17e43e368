/*
 * Typed, user-scoped settings for the management application: server connection values, the last
 * profile and authentication type used, and report test bench state. Storage goes through
 * ZenneRixClientAppSettingsProvider, and both constructors defer to ZenneRixClientAppSettingsBase,
 * one with no argument and one with an explicit executable assembly. Each property reads or writes
 * the settings indexer under its own name and returns the attribute default until a value is
 * saved.
 */
using System.Configuration;
using Elvetix.Core.Configuration.Providers;
using System.Reflection;

namespace Elvetix.Core.Configuration.AppSettings
{
    [SettingsProvider(typeof(ZenneRixClientAppSettingsProvider))]
    public class ManagementAppSettings : ZenneRixClientAppSettingsBase
    {
        public ManagementAppSettings()
            : base()
        {
        }

        /// <summary>
        /// Hands the given assembly to the base constructor instead of leaving the choice to it.
        /// </summary>
        public ManagementAppSettings(Assembly managementAppExe)
            : base(managementAppExe)
        {
        }

        [UserScopedSetting]
        [DefaultSettingValue("server")]
        public string Host
        {
            get
            {
                return (string)this["Host"];
            }
            set
            {
                this["Host"] = value;
            }
        }

        #region App Configuration - no dependency except to the server, it will be 443 in most cases.

        [UserScopedSetting]
        [DefaultSettingValue("443")]
        public int Port
        {
            get
            {
                return (int)this["Port"];
            }
            set
            {
                this["Port"] = value;
            }
        }

        [UserScopedSetting]
        [DefaultSettingValue("1")]
        public int Protocol
        {
            get
            {
                return (int)this["Protocol"];
            }
            set
            {
                this["Protocol"] = value;
            }
        }

        /// <summary>
        /// Defaults to null rather than an empty string, so callers must handle a missing value.
        /// </summary>
        [UserScopedSetting]
        [DefaultSettingValue(null)]
        public string ServerPrincipalName
        {
            get
            {
                return (string)this["ServerPrincipalName"];
            }
            set
            {
                this["ServerPrincipalName"] = value;
            }
        }
        #endregion App Configuration - no dependency except to the server, it will be 443 in most cases.

        #region Profile Info - Configured By User (specific to each computer, not machine specific for all users)
        /// <summary>
        /// Starts at 0 until a profile is saved; the setter stores the number as given, without
        /// checking it against anything.
        /// </summary>
        [UserScopedSetting]
        [DefaultSettingValue("0")]
        public int LastProfileUsed
        {
            get
            {
                return (int)this["LastProfileUsed"];
            }
            set
            {
                this["LastProfileUsed"] = value;
            }
        }

        [UserScopedSetting]
        [DefaultSettingValue("0")]
        public int AuthType
        {
            get
            {
                return (int)this["AuthType"];
            }
            set
            {
                this["AuthType"] = value;
            }
        }
        #endregion Profile Info - Configured By User (specific to each computer, not machine specific for all users)

        #region Aftermarket
        /// <summary>
        /// Null until a path is saved; the setting holds only the path text and nothing here checks
        /// that it exists.
        /// </summary>
        [UserScopedSetting]
        [DefaultSettingValue(null)]
        public string ReportTestBenchPath
        {
            get
            {
                return (string)this["ReportTestBenchPath"];
            }
            set
            {
                this["ReportTestBenchPath"] = value;
            }
        }

        [UserScopedSetting]
        [DefaultSettingValue("false")]
        public bool IsReportTestBenchOpen
        {
            get
            {
                return (bool)this["IsReportTestBenchOpen"];
            }
            set
            {
                this["IsReportTestBenchOpen"] = value;
            }
        }

        #endregion Aftermarket
        /// <summary>
        /// Adds nothing to the base upgrade and only calls through, so carrying values over from an
        /// earlier settings version is left entirely to the base classes.
        /// </summary>
        public override void Upgrade()
        {
            base.Upgrade();
        }
    }
}
