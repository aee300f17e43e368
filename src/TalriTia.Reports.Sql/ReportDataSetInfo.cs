/*
 * Describes one report dataset and turns its query text into SQL with every parameter placeholder
 * replaced by a literal. TryGenerateQuery walks QueryParameters: values of the form
 * =Parameters!Name.Value take the matching report parameter, formatted by its data type. Other
 * values starting with = are evaluated by ReportCodeExecutionEngine using the owner's code. The
 * query is handed back only if no parameter name remains in the text afterwards.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Reporting.WinForms;

namespace TalriTia.Reports.Sql
{
	public class ReportDataSetInfo
	{
		public List<string> ReferencedByValidValues { get; private set; } = new List<string>();

		public List<string> ReferencedByDefaultValues { get; private set; } = new List<string>();

		public List<string> ReferencedByTables { get; private set; } = new List<string>();

		public List<string> ReferencedByCharts { get; private set; } = new List<string>();

		public ReportDataSetInfo(IReport owner, string reportName)
		{
			this.QueryParameters = new List<QueryParameter>();
			this.Owner = owner;
			this.ReportName = reportName;
		}

		public IReport Owner { get; private set; }

		public string ReportName { get; set; }

		public string Name { get; set; }

		public string Query { get; set; }

		public List<QueryParameter> QueryParameters { get; private set; }

		/// <summary>
		/// True when any report parameter uses this dataset for its valid values or its default
		/// values.
		/// </summary>
		public bool IsReferencedByParameter
		{
			get
			{
				return (this.ReferencedByValidValues != null && ReferencedByValidValues.Count > 0 ||
									this.ReferencedByDefaultValues != null && ReferencedByDefaultValues.Count > 0);
			}
		}

		public bool IsReferencedByTable
		{
			get
			{
				return this.ReferencedByTables != null && this.ReferencedByTables.Count > 0;
			}
		}

		public bool IsReferencedByChart
		{
			get
			{
				return this.ReferencedByCharts != null && this.ReferencedByCharts.Count > 0;
			}
		}

		/// <summary>
		/// Returns true with a null query when the dataset has no query text. Returns false when
		/// any parameter name is still found in the result, ignoring case: a report parameter is
		/// missing or has no values, or an expression yields a type not handled here.
		/// </summary>
		public bool TryGenerateQuery(ReportParameterInfoCollection reportParameters, out string query)
		{
			query = null;

			if (string.IsNullOrEmpty(this.Query))
				return true;

			string result = this.Query;

			foreach (var queryParameter in this.QueryParameters)
			{
				if (queryParameter.IsReportParameter)
				{
					string reportParamName = queryParameter.ReportParameterName;
					ReportParameterInfo sParam = reportParameters[reportParamName];
					if (sParam != null && sParam.Values != null && sParam.Values.Count > 0)
					{
						string value = sParam.Values[0];
						switch (sParam.DataType)
						{
							case ParameterDataType.String:
							{
								// Multi-value strings become a quoted comma list with single
								// quotes doubled; for example, O'Brien and Li give
								// 'O''Brien','Li'.
								if (sParam.MultiValue && sParam.Values.Count > 1)
								{
									value = "";
									for (int i = 0; i < sParam.Values.Count; i++)
									{
										value = value + "'" + EscapeSqlString(sParam.Values[i]) + "'";
										if (i < sParam.Values.Count - 1)
											value += ",";
									}
								}
								else if (value == null)
								{
									// A single null string becomes SQL NULL rather than a quoted
									// empty string.
									value = "NULL";
								}
								else
								{
									value = "'" + EscapeSqlString(value) + "'";
								}
								break;
							}
							case ParameterDataType.Float:
							case ParameterDataType.Integer:
							{
								// Count is already above zero here, so every multi-value numeric
								// parameter takes the list form, even when it holds a single
								// value.
								if (sParam.MultiValue && sParam.Values.Count > 0)
								{
									// multiple values
									value = "";
									for (int i = 0; i < sParam.Values.Count; i++)
									{
										value = value + FormatSqlNumber(sParam.Values[i]);
										if (i < sParam.Values.Count - 1)
											value += ",";
									}
								}
								else
								{
									value = FormatSqlNumber(value);
								}
								break;
							}
							case ParameterDataType.DateTime:
							{
								if (sParam.Values.Count > 0 && !string.IsNullOrEmpty(sParam.Values[0]))
								{
									// The text is parsed with the current culture and then
									// written, inside a CAST, in the fixed pattern of
									// Utils.DateTimeToSqlString.
									DateTime sDT = DateTime.Parse(sParam.Values[0]);
									value = "CAST('" + Utils.DateTimeToSqlString(sDT) + "' AS DATETIME)";
								}
								else
								{
									value = "NULL";
								}
								break;
							}
						}

						result = ReplaceParameter(result, queryParameter.Name, value);
					}
				}
				else
				{
					// Only values starting with = are evaluated, and the = is stripped before
					// compiling; the owner's Code and CodeModules are passed along only when its
					// Code is non-empty.
					if (queryParameter.Value != null && queryParameter.Value.StartsWith("="))
					{
						var engine = new ReportCodeExecutionEngine();
						if (!string.IsNullOrEmpty(this.Owner.Code))
						{
							engine.Code = this.Owner.Code;
							engine.Assemblies.AddRange(Owner.CodeModules);
						}

						string expression = queryParameter.Value.Substring(1);
						object value = engine.Execute(reportParameters, expression);
						// A null result maps to NULL, a string to a quoted and escaped literal, a
						// DateTime to a quoted date without CAST, and a number to
						// invariant-culture text. Any other type, such as Boolean, leaves the name
						// in place, so the check below fails.
						if (value == null)
						{
							result = ReplaceParameter(result, queryParameter.Name, "NULL");
						}
						else if (value is string)
						{
							result = ReplaceParameter(result, queryParameter.Name, "'" + EscapeSqlString((string)value) + "'");
						}
						else if (value is DateTime)
						{
							result = ReplaceParameter(result, queryParameter.Name, "'" + Utils.DateTimeToSqlString((DateTime)value) + "'");
						}
						else if (Utils.IsNumericType(value.GetType()))
						{
							result = ReplaceParameter(result, queryParameter.Name, Convert.ToString(value, CultureInfo.InvariantCulture));
						}
					}
				}
			}

			// Check whether there are any unconvered query parameters
			foreach (QueryParameter queryParameter in this.QueryParameters)
			{
				// An inserted value that itself contains a parameter name also makes this return
				// false.
				if (result.IndexOf(queryParameter.Name, StringComparison.OrdinalIgnoreCase) >= 0)
					return false;
			}

			query = result;
			return true;
		}

		/// <summary>
		/// Replaces the parameter name only where no further word character follows, so a name
		/// that is the start of a longer one (@Id, @Id2) leaves the longer one alone.
		/// </summary>
		private static string ReplaceParameter(string query, string name, string value)
		{
			// A match evaluator is used so that a $ in the value is inserted literally instead of
			// being read as a substitution pattern.
			return Regex.Replace(query, Regex.Escape(name) + @"(?!\w)", m => value);
		}

		/// <summary>
		/// Checks the text as an invariant-culture number and returns it trimmed but otherwise
		/// unchanged; for example, " 1.5 " gives 1.5. Null gives NULL, while 1,5, NaN and Infinity
		/// throw FormatException.
		/// </summary>
		private static string FormatSqlNumber(string text)
		{
			if (text == null)
				return "NULL";
			double number;
			if (!double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out number) || double.IsNaN(number) || double.IsInfinity(number))
				throw new FormatException("Report parameter value is not a valid number.");
			return text.Trim();
		}

		/// <summary>
		/// Doubles single quotes for use inside a SQL string literal; null passes through
		/// unchanged.
		/// </summary>
		private static string EscapeSqlString(string text)
		{
			if (text == null)
				return null;
			return text.Replace("'", "''");
		}

		public override string ToString()
		{
			return "DataSetName: " + this.Name + ", ReportName: " + this.ReportName;
		}

		public class QueryParameter
		{
			public string Name { get; set; }

			public string Value { get; set; }

			/// <summary>
			/// Matches =Parameters!Name.Value anywhere in Value, ignoring case; Value is checked
			/// for null first because Regex.Match throws on null input.
			/// </summary>
			public bool IsReportParameter
			{
				get
				{
					return this.Value != null && GetReportParameterRegexMatch().Success;
				}
			}

			/// <summary>
			/// The name group is greedy and runs to the last .Value, so =Parameters!Region.Value
			/// yields Region.
			/// </summary>
			public string ReportParameterName
			{
				get
				{
					Match match = GetReportParameterRegexMatch();
					if (match.Success)
						return match.Groups["name"].Value;
					return null;
				}
			}

			private Match GetReportParameterRegexMatch()
			{
				return Regex.Match(this.Value, @"=Parameters!(?<name>.+)\.Value", RegexOptions.IgnoreCase | RegexOptions.ExplicitCapture | RegexOptions.Singleline);
			}
		}
	}
}
