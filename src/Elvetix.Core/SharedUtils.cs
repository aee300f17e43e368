/*
 * Reflection helpers that build an AppFingerprint from an assembly's informational version, read
 * the first attribute of a given type, and list types in loaded assemblies that derive from or
 * implement a type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Diagnostics;
using System.Net.NetworkInformation;

using Debug = System.Diagnostics.Debug;
using System.Deployment.Application;
using Elvetix.Core.WinMo.ExpressDeployment;


namespace Elvetix.Core
{
	public static class SharedUtils
	{
		/// <summary>
		/// Reads the "AssemblyInformationalVersion" attribute of the given assembly
		/// and parses it into an AppFingerprint. Returns null when the attribute is missing.
		/// </summary>
		public static AppFingerprint GetAppVersion(System.Reflection.Assembly entryAssembly)
		{
			var entryAssemblyVersionAttribute =
				Attribute.GetCustomAttribute(entryAssembly, typeof(AssemblyInformationalVersionAttribute)) as AssemblyInformationalVersionAttribute;

			if (entryAssemblyVersionAttribute == null)
			{
				return null;
			}

			return new AppFingerprint(entryAssemblyVersionAttribute.InformationalVersion);
		}

		public static T GetSingleAttribute<T>(Type type) where T : Attribute
		{
			// Inherited attributes are not searched, and with several matches the first is
			// returned.
			object[] attr = type.GetCustomAttributes(typeof(T), false);
			if (attr == null || attr.Length == 0)
			{
				return null;
			}
			return (T)attr[0];
		}

		public static T GetSingleAttribute<T>(Enum value) where T : Attribute
		{
			// The enum member is found by the name ToString gives, so the value must be a single
			// named member.
			object[] attr = value.GetType().GetMember(value.ToString())[0].GetCustomAttributes(typeof(T), false);
			if (attr == null || attr.Length == 0)
			{
				return null;
			}
			return (T)attr[0];
		}

		public static Type[] GetAllTypesOf(Type type)
		{
			// Only assemblies already loaded into the current domain are scanned, so types in
			// assemblies not yet loaded are not listed.
			Assembly[] assemblies = AppDomain.CurrentDomain.GetAssemblies();
			List<Type> types = new List<Type>();

			foreach (Assembly assembly in assemblies)
			{
				// An assembly whose GetTypes throws is skipped as a whole, so none of its types
				// are listed.
				try
				{
					foreach (Type typeEval in assembly.GetTypes())
					{
						// The type itself is excluded; abstract classes and derived interfaces are
						// included.
						if (type.IsAssignableFrom(typeEval) && typeEval != type)
						{
							types.Add(typeEval);
						}
					}
				}
				catch (Exception)
				{
				}
			}

			return types.ToArray();
		}

		public static Type[] GetAllTypesOf<T>()
		{
			return GetAllTypesOf(typeof(T));
		}

		public static void LaunchApplication()
		{
		}
	}
}
