/*
 * Holds a fixed number that evaluates to itself. Validate accepts 16, 32 and 64-bit integers,
 * float and double.
 */
using System;

namespace Elvetix.Core.Templates
{
	public class NumberConstruct : ValueConstructBase
	{
		#region ctor

		public NumberConstruct(object value)
		{
			if (value == null)
			{
				throw new ArgumentNullException("value");
			}

			this.Value = value;			
		}

		#endregion

		#region Properties

		public object Value { get; set; }

		#endregion

		#region Methods

		public void Validate()
		{
			if (this.Value == null)
			{
				throw new TemplateRuntimeException("Number cannot be null.");
			}

			if (!(this.Value is System.Int32) &&
				!(this.Value is System.Int16) &&
				!(this.Value is System.Int64) &&
				!(this.Value is System.Single) &&
				!(this.Value is System.Double))
			{
				throw new TemplateRuntimeException("Invalid number type: " + this.Value.GetType().ToString());
			}
		}

		/// <summary>
		/// Evaluate does not call Validate, so any non-null value, such as a decimal, is returned
		/// unchanged unless Validate is called separately.
		/// </summary>
		public override object Evaluate()
		{
			return this.Value;
		}
        #endregion        
    }
}
