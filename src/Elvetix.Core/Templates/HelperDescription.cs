using System;
using System.Collections.Generic;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// Describes a helper from its attributes. It is only created through FromDelegate.
	/// </summary>
	public class HelperDescription
	{
		#region ctor

		private HelperDescription()
		{
		}

		#endregion

		#region Properties

		public HelperAttribute Method { get; private set; }

		/// <summary>
		/// Get's the Return attribute. 
		/// Will be null if there is no return attribute.
		/// Yuu cannot have more than one return attribute
		/// </summary>
		public HelperReturnAttribute Return { get; private set; }

		/// <summary>
		/// Get's a collection of parameter infos.
		/// </summary>
		public HelperParameterAttribute[] Parameters { get; private set; }

		/// <summary>
		/// Checks if this method contains any parameters.
		/// </summary>
		public bool HasParameters { get { return this.Parameters != null && this.Parameters.Length > 0; } }

		/// <summary>
		/// Get's what this methods name and parameter names look like in a string: eg. POW(amount) - without type.
		/// </summary>
		public string ParameterNameOnlyString
		{
			get
			{
				// Space separated with no parentheses. For example, helper POW with parameter
				// amount gives "POW amount".
				string result = this.Method.Name;

				if (this.HasParameters)
				{
					foreach (HelperParameterAttribute parameter in this.Parameters)
					{
						result += " " + parameter.Name;
					}
				}

				return result;
			}
		}

		/// <summary>
		/// Get's what this methods name and types look like in a string: eg. POW(Double) - without var names.
		/// </summary>
		public string ParameterTypeOnlyString
		{
			get
			{
				// For example, POW with one double parameter gives "POW Double".
				string result = this.Method.Name;

				if (this.HasParameters)
				{
					foreach (HelperParameterAttribute parameter in this.Parameters)
					{
						result += " " + parameter.ParameterType.Name;
					}
				}

				return result;
			}
		}

		#endregion

		#region Methods

		/// <summary>
		/// Creates a HelperDescription from a delegate.
		/// </summary>
		public static HelperDescription FromDelegate(Delegate del)
		{
			// Only attributes declared directly on the method count. A method without
			// HelperAttribute yields null.
			HelperAttribute[] attribs = (HelperAttribute[])del.Method.GetCustomAttributes(typeof(HelperAttribute), false);

			if (attribs == null || attribs.Length == 0)
			{
				return null;
			}

			HelperDescription result = new HelperDescription();
			result.Method = attribs[0];

			// Get the return attribute if any

			if (del.Method.ReturnParameter != null)
			{
				HelperReturnAttribute[] returnParams = (HelperReturnAttribute[])del.Method.ReturnParameter.GetCustomAttributes(typeof(HelperReturnAttribute), false);

				if (returnParams != null && returnParams.Length > 0)
				{
					// set some additional type info from reflection.
					HelperReturnAttribute retAttrib = returnParams[0];
					// GetCustomAttributes returns new attribute instances, so setting ReturnType
					// here does not change other lookups.
					retAttrib.ReturnType = del.Method.ReturnType;

					result.Return = retAttrib;
				}
			}

			// Get the parameter attributes if any.
			System.Reflection.ParameterInfo[] methodParameters = del.Method.GetParameters();

			// With no parameters, Parameters stays null rather than an empty array. HasParameters
			// covers both.
			if (methodParameters == null || methodParameters.Length == 0)
			{
				result.Parameters = null;
			}
			else
			{
				List<HelperParameterAttribute> paramAttributes = new List<HelperParameterAttribute>(methodParameters.Length);

				// Loop through and find the parameter infos that have attributes.
				foreach (System.Reflection.ParameterInfo parameter in methodParameters)
				{
					HelperParameterAttribute[] parameterAttribs = (HelperParameterAttribute[])parameter.GetCustomAttributes(typeof(HelperParameterAttribute), false);

					// Parameters without the attribute are skipped. Entries in Parameters may
					// therefore not line up with method parameter positions.
					if (parameterAttribs != null && parameterAttribs.Length > 0)
					{
						HelperParameterAttribute parameterAttrib = parameterAttribs[0];
						parameterAttrib.ParameterType = parameter.ParameterType;

						paramAttributes.Add(parameterAttrib);
					}
				}

				// copy back the parameters we found into an array.
				result.Parameters = paramAttributes.ToArray();
			}

			return result;
		}
        #endregion
        #region Object overrides

		/// <summary>
		/// Get's a hopefully helpful string for debug purposes.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// For example, POW with a double parameter amount gives "POW (Double)amount".
			string result = this.Method.Name;

			if (this.HasParameters)
			{
				foreach (HelperParameterAttribute parameter in this.Parameters)
				{
					result += " (" + parameter.ParameterType.Name + ")" + parameter.Name;
				}
			}

			return result;
		}

        #endregion
    }
}
