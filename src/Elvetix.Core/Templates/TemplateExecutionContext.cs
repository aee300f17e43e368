using System;
using System.Collections;
using System.Data;
using System.Reflection;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// Resolves template variables for one context construct. It looks first in the value that
	/// construct holds, then in enclosing contexts, global constants and the engine's variable
	/// resolver.
	/// </summary>
	public class TemplateExecutionContext : ITemplateExecutionContext
	{
		public TemplateExecutionContext(TemplateEngine engine, ITemplateContextConstruct context)
		{
			if (engine == null)
			{
				throw new ArgumentNullException("engine");
			}
			if (context == null)
			{
				throw new ArgumentNullException("context");
			}

			ExecutionEngine = engine;
			Context = context;
		}

		#region Properties
		/// <summary>
		/// Returns null at the root. Above that, it returns whatever ExecutionContext the nearest
		/// enclosing context construct holds, which may itself be null once a loop has finished
		/// applying.
		/// </summary>
		public ITemplateExecutionContext ParentExecutionContext
		{
			get
			{
				if (Context.IsRootContext)
				{
					return null;
				}

				// keep going up the chain until we find the first context execution context.
				for (ITemplateConstruct c = Context.Parent; c != null; c = c.Parent)
				{
					if (c is ITemplateContextConstruct)
					{
						return ((ITemplateContextConstruct)c).ExecutionContext;
					}
				}

				return null;
			}
		}

		public ITemplateContextConstruct Context { get; internal set; }

		public object Value { get; set; }

		public object ExecutionValue { get; set; }

        /// <summary>
        /// This method attempts to get the value of the given value construct from the current execution context.
        /// </summary>
        /// <param name="valueConstruct"></param>
        /// <param name="result"></param>
        /// <returns></returns>
        public bool TryGetValue(IValueConstruct valueConstruct, out object result)
        {
            // Inside a loop, ExecutionValue is the current item and Value is the whole collection.
            // The current item takes precedence.
            object v = this.ExecutionValue;
            if (this.ExecutionValue == null)
            {
                v = this.Value;
            }

            return this.TryGetValue(v, valueConstruct, out result);
        }
        public TemplateEngine ExecutionEngine { get; private set; }

		public int LoopIndex { get; set; }

		#endregion

		#region Methods

		/// <summary>
		/// Resolves the base value first, then applies each indexer child in order to the previous
		/// result. With indexers present, a null or DBNull base makes the whole lookup fail.
		/// </summary>
		public bool TryGetValue(object value, IValueConstruct valueConstruct, out object result)
		{
			result = null;

			if (this.TryGetValueInternal(value, valueConstruct, out result))
			{
				// If the valueConstruct has an indexer then we will manually go through the indexers and
				// try to get the result.
				if (valueConstruct.Indexer.HasIndexer)
				{
					// check if we are trying to get the properties of a dbnull
					if (result == null || Convert.IsDBNull(result))
					{
						return false;
					}

					foreach (ITemplateConstruct child in valueConstruct.Indexer.Children)
					{
						object indexValue = ((IValueConstruct)child).Evaluate();

                        // Any index step that cannot be resolved fails the whole lookup, not just
                        // that step.
                        if (!TemplateUtils.TryGetIndexerValue(result, indexValue, out object newResult))
                        {
                            return false;
                        }

						result = newResult;
					}

					return true;
				}
				else
				{
					return true;
				}
			}

			return false;
		}

		public bool TryGetValueInternal(object value, IValueConstruct valueConstruct, out object result)
		{
			result = null;

			if (valueConstruct == null)
			{
				throw new ArgumentNullException("paramName");
			}

			if (valueConstruct is VariableConstruct)
			{
				string varName = ((VariableConstruct)valueConstruct).VarName;
                // Checked first, so a global constant shadows any column, table, key, property or
                // field with the same name.
                if (this.ExecutionEngine.GlobalConstants.ContainsKey(varName))
                {
                    result = this.ExecutionEngine.GlobalConstants[varName];
                    return true;
                }

				if (value == null)
				{
					// A null value retries the lookup against the enclosing context's Value, not
					// its current loop item. At the root this returns false.
					return this.ParentExecutionContext != null && this.ParentExecutionContext.Value != null &&
						this.TryGetValue(this.ParentExecutionContext.Value, valueConstruct, out result);
				}
				else if (Convert.IsDBNull(value))
				{
					return false;
				}
				else
				{
					// If the variable is the a reffernce to the "this" keyword then we will simply return the value.
					if (varName.Equals("@this"))
					{
						result = value;
						return true;
					}

					// Do the look up now.

					// if this is the top most context then check the context var
					if (this.Context.IsRootContext &&
						varName.Equals(((VariableConstruct)this.Context.ContextValue).VarName))
					{
						// At the root, the document's own context variable name resolves to the
						// whole value.
						result = value;
						return true;
					}

					// @index and @this are matched case-sensitively, while @tablename and @count
					// ignore case.
					if (varName == "@index")
					{
						result = LoopIndex;
						return true;
					}

					if (value is DataSet)
					{
						DataSet ds = (DataSet)value;

						if (ds.Tables.Contains(varName))
						{
							result = ds.Tables[varName];
							return true;
						}
					}
					else if (value is DataTable)
					{
						DataTable dt = (DataTable)value;

						// A column of a DataTable resolves to the first row only. An empty table
						// falls through to the resolver.
						if (dt.Columns.Contains(varName) && dt.Rows.Count > 0)
						{
							result = dt.Rows[0][varName];
							return true;
						}
					}
					else if (value is IDataReader)
					{
						IDataReader reader = (IDataReader)value;

						int ordinal = FindOrdinal(reader, varName);
						if (ordinal >= 0)
						{
							result = reader.GetValue(ordinal);
							return true;
						}
					}
					else if (value is DataRow)
					{
						DataRow dr = (DataRow)value;
						// A real column with the same name wins over @tablename and @count.
						if (dr.Table.Columns.Contains(varName))
						{
							result = dr[varName];
							return true;
						}
						if (varName.Equals("@tablename", StringComparison.OrdinalIgnoreCase))
						{
							result = dr.Table.TableName;
							return true;
						}
						if (varName.Equals("@count", StringComparison.OrdinalIgnoreCase))
						{
							result = dr.Table.Rows.Count;
							return true;
						}
					}
					else if (value is IDictionary)
					{
						IDictionary dict = (IDictionary)value;
						// Dictionaries always report success, even for a missing key. The resolver
						// is therefore never reached for dictionary values.
						result = dict[varName];
						return true;
					}
					else
					{
						// Build the binding flags based on the case sensitivity in the execution engine.
						BindingFlags bindingFlags = BindingFlags.Instance | BindingFlags.Public;
						// The case-sensitivity setting affects only the property and field lookup
						// below.
						if (!this.Context.ExecutionContext.ExecutionEngine.Settings.AreTemplateVarNamesCaseSensitive)
						{
							bindingFlags |= BindingFlags.IgnoreCase;
						}

						// check properties first.
						PropertyInfo propInfo = value.GetType().GetProperty(varName, bindingFlags);
						// Properties are tried before fields, and only public instance members are
						// considered.
						if (propInfo != null)
						{
							result = propInfo.GetValue(value, null);
							return true;
						}

						// check fields second.
						FieldInfo fieldInfo = value.GetType().GetField(varName, bindingFlags);
						if (fieldInfo != null)
						{
							result = fieldInfo.GetValue(value);
							return true;
						}
					}
				}

                // Check the global values before we check the value resolver.
                if (this.ExecutionEngine.GlobalConstants.ContainsKey(varName))
                {
                    result = this.ExecutionEngine.GlobalConstants[varName];
                    return true;
                }

				// If we were unable to find the value through our default ways, then we will attempt to use the template enginess variable resolver.
				if (this.ExecutionEngine.Settings.VariableResolver != null)
				{
					// The resolver receives the name and this context. Only a true return is used,
					// with args.Value as the result.
					VariableResolverArgs args = new VariableResolverArgs(varName, this);

					if (this.ExecutionEngine.Settings.VariableResolver(args))
					{
						result = args.Value;
						return true;
					}
				}
			}

			return false;
		}

		private static int FindOrdinal(IDataReader reader, string name)
		{
			for (int i = 0; i < reader.FieldCount; i++)
			{
				if (string.Equals(reader.GetName(i), name, StringComparison.Ordinal))
				{
					return i;
				}
			}
			for (int i = 0; i < reader.FieldCount; i++)
			{
				if (string.Equals(reader.GetName(i), name, StringComparison.OrdinalIgnoreCase))
				{
					return i;
				}
			}
			return -1;
		}

		#endregion
	}
}
