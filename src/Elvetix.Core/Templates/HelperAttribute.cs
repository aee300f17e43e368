/*
 * Attributes that describe a helper method, its return value and its parameters.
 * HelperDescription.FromDelegate reads them by reflection and fills ReturnType and ParameterType
 * from the method signature.
 */
using System;

namespace Elvetix.Core.Templates
{
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = false)]
	public class HelperAttribute : Attribute
	{
        #region ctor

        public HelperAttribute(string name, string description, string group)
		{
			// A null or empty name throws ArgumentNullException, so every helper attribute carries
			// a name.
			if (string.IsNullOrEmpty(name))
			{
				throw new ArgumentNullException("name");
			}
			this.Name = name;
			this.Description = description;
			this.Group = group;
			// By default, output is escaped and the helper is allowed in any context until these
			// setters change it.
			this.DefaultNoEscape = false;
			this.SupportedContext = HelperContext.Any;
		}

		#endregion

		#region Properties

		public string Name { get; private set; }

		public string Description { get; private set; }
		
		public string Group { get; private set; }

		public HelperContext SupportedContext { get; set; }

		public bool DefaultNoEscape { get; set; }

        #endregion
    }

    [AttributeUsage(AttributeTargets.ReturnValue, AllowMultiple = false)]
	public class HelperReturnAttribute : Attribute
	{
		public HelperReturnAttribute(string description)
		{
			this.Description = description;
		}

		#region Properties

		/// <summary>
		/// The constructor leaves this unset; it is filled from the method's return type when a
		/// description is built.
		/// </summary>
		public Type ReturnType { get; set; }

		public string Description { get; private set; }

		#endregion
	}

    [AttributeUsage(AttributeTargets.Parameter, AllowMultiple = false)]
	public class HelperParameterAttribute : Attribute
	{
		#region ctor

		public HelperParameterAttribute(string name, string description)
		{
			if (string.IsNullOrEmpty(name))
			{
				throw new ArgumentNullException("name");
			}

			this.Name = name;
			this.Description = description;
			this.Optional = false;
		}

		#endregion

		#region Properties

		/// <summary>
		/// This is filled from the parameter's declared type when a description is built.
		/// </summary>
		public Type ParameterType { get; set; }

		public string Name { get; set; }

		public string Description { get; set; }

		public bool Optional { get; set; }

		#endregion
	}
}
