/*
 * Attribute tagging a class with one integer version; it cannot repeat on a class.
 */
using System;

namespace Elvetix.Core
{
	[AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
	public class ObjectVersion : Attribute
	{		
		public ObjectVersion(int version)
		{
			Version = version;
		}
		public int Version { get; set; }
	}
}
