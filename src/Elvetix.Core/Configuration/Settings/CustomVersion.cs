/*
 * Three-way version choice, serialized by member name under data contracts.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.Configuration.Settings
{
	[DataContract]
	public enum CustomVersion
	{
		[EnumMember] Default,
		[EnumMember] FENVIVIK,
		[EnumMember] Cytera
	}
}
