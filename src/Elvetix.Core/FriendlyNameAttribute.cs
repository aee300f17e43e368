/*
 * Attribute holding a display name, with static lookups that read it from an enum member or a
 * class and otherwise fall back to the object's own text.
 */
using System;

namespace Elvetix.Core
{
	/// <summary>
	/// Allows any object to provide humanly readable, customer ready
	/// display name for itself.
	/// </summary>
	[AttributeUsage(AttributeTargets.All)]
	public class FriendlyNameAttribute : Attribute
	{
		public static string GetFriendlyName(object obj)
		{
			if (obj == null)
			{
				return null;
			}
			FriendlyNameAttribute attr = GetAttribute(obj);
			if (attr != null)
			{
				return attr.FriendlyName;
			}
			else
			{
				// Without the attribute the name is obj.ToString(), so an enum member shows its
				// identifier.
				return obj.ToString();
			}
		}
		public static FriendlyNameAttribute GetAttribute(object obj)
		{
			if (obj == null)
			{
				return null;
			}
			FriendlyNameAttribute[] attrs = null;
			if (obj.GetType().IsEnum)
			{
				attrs = Utilities.EnumEx.GetAttribute<FriendlyNameAttribute>(obj);
			}
			else if (obj.GetType().IsClass)
			{
				// Class attributes are searched up the inheritance chain; value types that are not
				// enums find none and give null.
				attrs = (FriendlyNameAttribute[])obj.GetType().GetCustomAttributes(typeof(FriendlyNameAttribute), true);
			}

			if (attrs == null || attrs.Length == 0)
			{
				return null;
			}

			return attrs[0];
		}

		public FriendlyNameAttribute(string name)
		{
			FriendlyName = name;
		}

		public string FriendlyName { get; private set; }
	}
}
