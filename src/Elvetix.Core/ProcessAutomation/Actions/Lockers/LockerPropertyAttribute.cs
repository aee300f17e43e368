/*
 * Gives a locker property a display label, a required flag that defaults to false, and an optional
 * group name.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Actions.Lockers
{
	public class LockerPropertyAttribute : Attribute
	{
		public LockerPropertyAttribute( string displayName )
		{
			DisplayName = displayName;
		}
		public string DisplayName { get; set; }
		public bool Required { get; set; } = false;
		public string Group { get; set; }
	}
}
