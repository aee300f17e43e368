/*
 * An ApplicationSettingsBase that stores an application assembly in its settings Context under
 * "AppAssembly". It can also hand the names of its user-scoped properties to a
 * ZenneRixClientAppSettingsProvider so that provider can refresh them.
 */
using Elvetix.Core.Configuration.Providers;
using System.Collections.Generic;
using System.Configuration;
using System.Reflection;

namespace Elvetix.Core.Configuration
{
	public abstract class ZenneRixClientAppSettingsBase : ApplicationSettingsBase
	{

		/// <summary>
		/// Uses the entry assembly when no assembly is given.
		/// </summary>
		public ZenneRixClientAppSettingsBase() :this(System.Reflection.Assembly.GetEntryAssembly())
		{
			
		}

		public ZenneRixClientAppSettingsBase(Assembly appExe)
		{
			this.Context.Add("AppAssembly", appExe);
		}

		/// <summary>
		/// Applies server-provided settings only for network-deployed installs that use the
		/// ZenneRixClientAppSettingsProvider, then reloads on success. Otherwise returns false.
		/// </summary>
		public bool ApplyClickOnceAppSettings()
		{
			if (System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed)
			{
				// The provider is looked up by the type's short name, so it must be registered
				// under exactly that name.
				ZenneRixClientAppSettingsProvider p = this.Providers[typeof(ZenneRixClientAppSettingsProvider).Name] as ZenneRixClientAppSettingsProvider;
				if (p != null)
				{
					var names = GetSettingNames();
					bool res = p.ApplyClickOnceAppSettings(this.Context, names);
					if (res)
					{
						this.Reload();
					}
					return res;
				}
			}
			return false; 

		}

		/// <summary>
		/// Collects the names of public properties marked with UserScopedSettingAttribute,
		/// inherited attributes included. Returns null rather than an empty array when there are
		/// none.
		/// </summary>
		public string[] GetSettingNames()
		{
			System.Reflection.PropertyInfo[] props = this.GetType().GetProperties();
			List<string> names = new List<string>();
			if (props != null)
			{
				foreach (PropertyInfo info in props)
				{
					object[] userSettingAttributes = info.GetCustomAttributes(typeof(UserScopedSettingAttribute), true);
					if (userSettingAttributes != null && userSettingAttributes.Length > 0)
					{
						names.Add(info.Name);
					}
				}
			}

			if (names.Count > 0)
			{
				return names.ToArray();
			}
			else
			{
				return null;
			}
		}

	}
}
