using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// Loops and Iterates over it's given context var in the execution context.
	/// </summary>
	public class LoopConstruct : TemplateContextConstruct
	{
		/// <summary>
		/// The only real overriden function.
		/// </summary>
		/// <returns></returns>
		public override string Apply()
		{
			string result = "";

			// Created before ContextValue is evaluated because that value is parented to this
			// loop. With Value still null, its lookup falls through to the enclosing context.
			this.ExecutionContext = new TemplateExecutionContext(this.Context.ExecutionContext.ExecutionEngine, this);

			// Get our value from the execution context.
			object val = this.ContextValue.Evaluate();

			// Value keeps the original DataSet or DataTable even though iteration uses its Tables
			// or Rows.
			this.ExecutionContext.Value = val;

			// A DataSet iterates its tables and a DataTable its rows. A string is IEnumerable too,
			// so it iterates characters.
			if (val is DataSet)
			{
				val = ((DataSet)val).Tables;
			}
			else if (val is DataTable)
			{
				val = ((DataTable)val).Rows;
			}

			// If we have a collection then loop through each item and loop the children context object to it.
			IEnumerable enumerable = val is IDataReader ? null : val as IEnumerable;
			if (enumerable != null)
			{
				// @index is zero-based and counts iterations of this loop only.
				this.ExecutionContext.LoopIndex = 0;
				foreach (object obj in enumerable)
				{
					this.ExecutionContext.ExecutionValue = obj;

					// Execute all the templates with the execution value.
					foreach (ITemplateConstruct child in this.Children)
					{
						result += child.Apply();
					}

					this.ExecutionContext.LoopIndex++;
				}
			}
			else
			{
				// For a reader, the current item is the reader itself, moved forward by Read.
				// Columns resolve against the current row. The reader is not closed here.
				IDataReader reader = val as IDataReader;
				if (reader != null)
				{
					while (reader.Read())
					{
						this.ExecutionContext.ExecutionValue = reader;

						foreach (ITemplateConstruct child in this.Children)
						{
							result += child.Apply();
						}

						this.ExecutionContext.LoopIndex++;
					}
				}
			}

			// Cleared so nothing resolves through this loop after it ends. A value that is neither
			// enumerable nor a reader produces empty output.
			this.ExecutionContext = null;
			return result;
		}
	}
}
