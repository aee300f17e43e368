/*
 * Tests one row, given as a column-to-value dictionary, against a single column and expected
 * value. It matches when the column is present and its value equals Value, ignoring case.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Core.DatabaseExport
{
    public class RecordComparison : IComparison
    {
        public RecordComparison(string columnName, string value)
        {
            this.ColumnName = columnName;
            this.Value = value;
        }

        public string ColumnName { get; set; }
        public string Value { get; set; }

        public bool IsMatch(Dictionary<string, string> values)
        {
            // A missing column is a non-match, never an exception.
            if (!values.ContainsKey(this.ColumnName))
                return false;

            string result = values[this.ColumnName];

            // Ordinal, case-insensitive comparison: "ABC" matches "abc". Two null values also
            // match.
            return String.Equals(this.Value, result, StringComparison.OrdinalIgnoreCase);
        }

        public override string ToString()
        {
            return this.ColumnName + " == " + this.Value;
        }
    }
}
