using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Elvetix.Core
{
	/// <summary>
	/// Stores unique column properties based on User-defined concept of a "column." 
	/// Such as, it stores and equates different SQL functions of the same column as the same.
	/// </summary>
	public class DataBaseColumnProperties
	{
		public string ColumnSourceName;
		public string ColumnName;
		public string RenamedColumnName;

		public DataBaseColumnProperties(string columnSourceName, string columnName)
			: this(columnSourceName, columnName, null)
		{
		}

		public DataBaseColumnProperties(string columnSourceName, string columnName, string renamedColumnName)
		{
			this.ColumnSourceName = columnSourceName;
			this.ColumnName = columnName;
			this.RenamedColumnName = renamedColumnName;
		}

		public bool IsColumnRenamed
		{
			get
			{
				return !string.IsNullOrEmpty(this.RenamedColumnName);
			}
		}

		public bool IsColumnSourceNameDefined
		{
			get
			{
				return !string.IsNullOrEmpty(this.ColumnSourceName);
			}
		}

		public bool IsFunction
		{
			get
			{
				return this.ColumnName.IndexOf("(") > -1;
			}
		}

		/// <summary>
		/// When Date AS Datetime, return Datetime. Otherwise, return column name;
		/// </summary>
		public string ColumnNameResult
		{
			get
			{
				if (this.IsColumnRenamed)
				{
					return this.RenamedColumnName;
				}
				else
				{
					return this.ColumnName;
				}
			}
		}

		/// <summary>
		/// Returns standard SQL column declaration, but without "AS Blah," where 
		/// such command is optional.
		/// </summary>
		public string ToStringNoRename()
		{
			string columnDeclaration = "";

			if (this.IsColumnSourceNameDefined)
			{
				columnDeclaration += "[" + this.ColumnSourceName + "].";
			}

			if (!this.IsFunction)
			{
				columnDeclaration += "[" + this.ColumnName + "]";
			}
			else
			{
				columnDeclaration += this.ColumnName;
			}


			return columnDeclaration;
		}

		/// <summary>
		/// Returns standard SQL column declaration, with "AS Blah," where 
		/// such command is optional.
		/// </summary>
		public override string ToString()
		{
			string columnDeclaration = this.ToStringNoRename();

			if (this.IsColumnRenamed)
			{
				columnDeclaration += " AS [" + this.RenamedColumnName + "]";
			}


			return columnDeclaration;
		}

		public bool Equals(DataBaseColumnProperties value)
		{
			//If the two columns has the same column name and the same
			//function name, they are to be regarded as the same column.
			//This is a custom definition
			if (this.ColumnName.Equals(value.ColumnName, StringComparison.InvariantCultureIgnoreCase) &&
				this.ColumnName.Equals(value.ColumnName, StringComparison.InvariantCultureIgnoreCase))
			{
				//If neither has a ColumnSourceName defined, they are equal)
				if ((!this.IsColumnSourceNameDefined && !value.IsColumnSourceNameDefined)
					||
					//Or, they both have ColumnSourceName, and they are equal
					(this.IsColumnSourceNameDefined && value.IsColumnSourceNameDefined && this.ColumnSourceName.Equals(value.ColumnSourceName, StringComparison.InvariantCultureIgnoreCase)))
				{
					return true;
				}
			}

			return false;
		}

		public override int GetHashCode()
		{
			return this.ColumnName == null ? 0 : StringComparer.InvariantCultureIgnoreCase.GetHashCode(this.ColumnName);
		}

		public override bool Equals(object obj)
		{
			if (!obj.GetType().Equals(typeof(DataBaseColumnProperties)))
			{
				throw new ArgumentException("The argument must be of type DataBaseColumnProperties.", "obj");
			}
			return this.Equals((DataBaseColumnProperties)obj);
		}

		public object GetPropertyValue(object instanceOfObject, string propertyName)
		{
			if (instanceOfObject == null)
			{
				throw new ArgumentNullException("instanceOfObject");
			}

			return instanceOfObject.GetType().GetProperty(propertyName).GetValue(instanceOfObject, null);
		}

		private static List<DataBaseColumnProperties> GetColumnPropertiesFromSelectQuery(string selectQuery)
		{
			selectQuery = selectQuery.Trim();
			string columnList = string.Empty;

			if (string.IsNullOrEmpty(selectQuery) || !selectQuery.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase))
			{
				return null;
			}

			//Get the Column List part of the SELECT query (not including WHERE and FROM)
			//From first char after "SELECT" (ie. after the first space character),
			//until right before FROM
			columnList = selectQuery.Substring(6).TrimStart();

			int fromIndex = 0;
			while (true)
			{
				//Find the end of the select list by searching for the FROM word
				fromIndex = columnList.IndexOf("FROM", fromIndex, StringComparison.OrdinalIgnoreCase);

				if (fromIndex <= 0)
				{
					return null;
				}

				//If FROM found and it is within square brackets, then try again, else break.
				if (columnList[fromIndex] == '[')
				{
					fromIndex = fromIndex + 1;
				}
				else
				{
					//Make sure that FROM is followed by whitespace, where the select clause ends
					if (Char.IsWhiteSpace(columnList[fromIndex + 4]))
					{
						break;
					}
					else
					{
						fromIndex = fromIndex + 1;
						continue;
					}
				}
			}

			columnList = columnList.Substring(0, fromIndex).TrimEnd();
			return GetColumnProperties(columnList);
		}

		///<summary>
		///Takes SQL Column list and returns individual column names.
		///i.e. [DB1].[Column1], [DB2].[Column2] AS [Blah], ... 
		///or [DB1].[Column1], [DB2].[Column2], ...  
		///</summary>
		public static List<DataBaseColumnProperties> GetColumnProperties(string columnList)
		{
			if (columnList == null)
			{
				return null;
			}

			columnList = columnList.Trim();

			string pattern = @"(?:\[?(?<TableName>[\w_]+)\]?\.)?\[?(?<ColumnName>(?:\w+\([\w,]*\))|(?:[\w_]+))\]?(?:\s+AS\s+\[?(?<RenamedColumn>[\w_ \#]+)\]?)?(?:\s*,\s*)?";

			MatchCollection matches = Regex.Matches(columnList, pattern, RegexOptions.IgnoreCase);
			List<DataBaseColumnProperties> columnProperties = new List<DataBaseColumnProperties>(matches.Count);

			foreach (Match match in matches)
			{
				columnProperties.Add(new DataBaseColumnProperties(match.Groups["TableName"].Value, match.Groups["ColumnName"].Value, match.Groups["RenamedColumn"].Value));
			}

			return columnProperties;
		}
	}
}
