/*
 * Three-state flag; Default is zero, so an unassigned field reads as Default.
 */
using Elvetix.Core.Configuration.Settings;
using System.Runtime.Serialization;

namespace Elvetix.Core.Configuration.Settings
{
	[DataContract]
	public enum DefaultableBoolean
	{
		[EnumMember]
		Default,
		[EnumMember]
		True,
		[EnumMember]
		False
	}
}
