using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;

using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
	[AdvRelAction(AdvRelsActionType.ToDoLookupQuery, "To-Do List Query", "Specify the query used to lookup the To-Do list.")]
	[DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ToDo)]
	[SerializableObject]
	public class ToDoLookupQueryAction : AdvRelAction
	{
		public ToDoLookupQueryAction() : base()
		{
		}

		[SerializableProperty]
		public string SqlQuery
		{
			get { return this.Misc1; }
			set { this.Misc1 = value; }
		}

		/// <summary>
		/// This method generates the compiled and tokenized SQL query using the specified variable values.
		/// </summary>
		/// <param name="hshVarValues">A dictionary containing the variable token names (without the surrounding $-signs) and their values.</param>
		/// <returns>The tokenized SQL query as a string.</returns>
		public string GenerateSqlQuery(Dictionary<string, string> hshVarValues)
		{
			if (hshVarValues != null)
			{
				// Escape the single-quotes in the values so that they don't break the SQL expression.
				var hshEscapedVarValues = new Dictionary<string, string>(hshVarValues.Count, StringComparer.OrdinalIgnoreCase);
				foreach (var kvp in hshVarValues)
				{
					string replacedValue = kvp.Value;
					if (replacedValue != null)
						replacedValue = replacedValue.Replace("'", "''");

					hshEscapedVarValues.Add(kvp.Key, replacedValue);
				}

				hshVarValues = hshEscapedVarValues;
			}

			return ReplaceTokens(this.SqlQuery, true, hshVarValues);

		}

		/// <summary>
		/// This method generates the compiled and tokenized SQL query using the current form-level variable values within the current manifest context.
		/// </summary>
		/// <returns>The tokenized SQL query as a string.</returns>
		public string GenerateSqlQuery()
		{
			return GenerateSqlQuery(GetTokensInScope());
		}
	}
}
