/*
 * Evaluates every child value construct and returns their results as an object array, after
 * checking that each child is a value construct.
 */
using System.Collections.Generic;

namespace Elvetix.Core.Templates
{
	public class ArrayValueConstruct : ValueConstructBase
	{
		#region ctor

		public ArrayValueConstruct()
			: base()
		{
		}

		#endregion

		#region Methods

		public override object Evaluate()
		{
			this.Validate();

			// Element i of the result comes from child i; with no children an empty array is
			// returned.
			List<object> lsValues = new List<object>();

			foreach (ValueConstructBase construct in this.Children)
			{
				lsValues.Add(construct.Evaluate());
			}

			return lsValues.ToArray();
		}

		public void Validate()
		{
			foreach (ITemplateConstruct construct in this.Children)
			{
				if (!(construct is ValueConstructBase))
				{
					throw new TemplateRuntimeException("All items in the array must be of type ValueConstructBase");
				}
			}
		}
        #endregion
    }
}
