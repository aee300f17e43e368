using System;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// This is a simple attribute used to mark methods as built in helpers.
	/// This is so they wont be loaded twice when libraries find helper methods.
	/// </summary>
	[AttributeUsage(AttributeTargets.Method, AllowMultiple = false)]
	public class BuiltinTemplateHelper : Attribute
	{
		/// <summary>
		/// A marker only, carrying no data.
		/// </summary>
		public BuiltinTemplateHelper()
			: base()
		{
		}
	}
}
