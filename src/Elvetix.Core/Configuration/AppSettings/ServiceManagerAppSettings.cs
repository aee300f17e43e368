/*
 * Typed, user-scoped preferences for the service manager: tray behaviour, status notifications,
 * and the instance name and install directory it works with, stored through
 * ZenneRixServiceAppSettingsProvider. The constructor adds the executable's assembly to the
 * settings context under AppAssembly so the provider receives it; the parameterless form uses the
 * entry assembly. The three flags default to true and the two strings to empty.
 */
using System.Configuration;
using Elvetix.Core.Configuration.Providers;

namespace Elvetix.Core.Configuration.AppSettings
{
	[SettingsProvider(typeof(ZenneRixServiceAppSettingsProvider))]
	public class ServiceManagerAppSettings : ApplicationSettingsBase
	{
		public ServiceManagerAppSettings() : this(System.Reflection.Assembly.GetEntryAssembly()) { }

		public ServiceManagerAppSettings(System.Reflection.Assembly serviceManagerExe)
			: base()
		{
			this.Context.Add("AppAssembly", serviceManagerExe);
		}

        #region ServiceManager Specific App Settings
		[UserScopedSetting]
		[DefaultSettingValue("true")]
		public bool ServiceStatusNotificationsEnabled
		{
			get
			{
				return (bool)this["ServiceStatusNotificationsEnabled"];
			}
			set
			{
				this["ServiceStatusNotificationsEnabled"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("true")]
		public bool MinimizeToTray
		{
			get
			{
				return (bool)this["MinimizeToTray"];
			}
			set
			{
				this["MinimizeToTray"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("true")]
		public bool CloseToTray
		{
			get
			{
				return (bool)this["CloseToTray"];
			}
			set
			{
				this["CloseToTray"] = value;
			}
		}

		/// <summary>
		/// Defaults to an empty string, so an unset value reads as empty rather than null.
		/// </summary>
		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string InstanceName
		{
			get
			{
				return (string)this["InstanceName"];
			}
			set
			{
				this["InstanceName"] = value;
			}
		}

		[UserScopedSetting]
		[DefaultSettingValue("")]
		public string InstallDirectory
		{
			get
			{
				return (string)this["InstallDirectory"];
			}
			set
			{
				this["InstallDirectory"] = value;
			}
		}
        #endregion ServiceManager Specific App Settings
	}
}
