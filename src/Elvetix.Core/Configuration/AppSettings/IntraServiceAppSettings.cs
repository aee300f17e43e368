/*
 * Typed, user-scoped connection settings (host, port and a service name) for a service host
 * executable, stored through ZenneRixServiceAppSettingsProvider. Each property reads or writes the
 * settings indexer under its own name and returns the attribute default until a value is saved.
 * The executable's assembly is put into the settings context, which is handed to the provider on
 * every load and save.
 */
using System.Configuration;
using System.Reflection;
using Elvetix.Core.Configuration.Providers;

namespace Elvetix.Core.Configuration.AppSettings
{
	/// <summary>
	/// Generic service settings.
	/// </summary>
	[SettingsProvider(typeof(ZenneRixServiceAppSettingsProvider))]
	public class IntraServiceAppSettings : ApplicationSettingsBase
	{
		public IntraServiceAppSettings() : this(Assembly.GetEntryAssembly()) { }
		public IntraServiceAppSettings(Assembly intraServiceHostExe)
		{
			this.Context.Add("AppAssembly", intraServiceHostExe);
		}

		/// <summary>
		/// Loads the executable at the given path with Assembly.LoadFile; a missing or invalid file
		/// throws from that load.
		/// </summary>
		public static IntraServiceAppSettings FromExe(string exeFilepath)
		{
			return new IntraServiceAppSettings(Assembly.LoadFile(exeFilepath));
		}

		[UserScopedSetting]
		[DefaultSettingValue("localhost")]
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

		[UserScopedSetting]
		[DefaultSettingValue("54321")]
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
		[DefaultSettingValue("ZenneRixService")]
		public string ZenneRixServiceName
		{
			get
			{
				return (string)this["ZenneRixServiceName"];
			}
			set
			{
				this["ZenneRixServiceName"] = value;
			}
		}
	}
}
