/*
 * Fills named @parameters in SQL text with literal values. The constructor parses the query once
 * and records each @name found outside quoted strings and square brackets, together with its start
 * offset. BuildQuery then copies the query, splicing in each parameter's ToSqlString literal where
 * a matching input exists and leaving the @name as it stands where none does. The dictionary
 * overload first chooses a SqlDbType from each value's runtime type.
 */
using Elvetix.Core.Lexer;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;

namespace Elvetix.Core.ConfigurationSets
{
    public class ParameterizedQueryBuilder
    {
        private class ParsedParameter
        {
            public ParsedParameter() { }

            public ParsedParameter(string name, int start)
            {
                this.ParameterName = name;
                this.Start = start;
            }

            public int Start { get; set; }

            public string ParameterName { get; set; }

            public int Length
            {
                get
                {
                    return this.ParameterName.Length;
                }
            }

            public int End
            {
                get
                {
                    return this.Start + this.Length;
                }
            }

            public override string ToString()
            {
                return this.ParameterName + " at " + this.Start.ToString();
            }
        }

        public ParameterizedQueryBuilder(string parameterizedQuery)
        {
            this.Query = parameterizedQuery;

            this.ParsedParameters = this.ParseParameters();
        }

        public string Query
        {
            get;
            private set;
        }

        private List<ParsedParameter> ParsedParameters
        {
            get;
            set;
        }

        /// <summary>
        /// Scans the query one character at a time; each name is the @ plus the letters and digits
        /// that directly follow it.
        /// </summary>
        private List<ParsedParameter> ParseParameters()
        {
            List<ParsedParameter> parameters = new List<ParsedParameter>();

            int quotes = 0;
            bool isBracketed = false;
            StringReader2 sr = new StringReader2(this.Query);
            while (!sr.IsEnd)
            {
                char c = sr.ReadChar();

                // An odd quote count means the scan is inside a string literal, so that text is
                // skipped. An escaped '' adds two and keeps the parity, so in 'it''s @x' the @x is
                // skipped.
                if (c == '\'')
                    quotes++;

                if (quotes % 2 == 1)
                    continue;

                // Text inside square brackets, such as a [@name] alias, is not scanned for
                // parameters.
                if (c == '[')
                {
                    isBracketed = true;
                }
                else if (c == ']')
                {
                    isBracketed = false;
                }
                else if (!isBracketed && c == '@')
                {
                    int start = sr.Position - 1; // Use -1 because we already moved forward

                    StringBuilder sb = new StringBuilder();
                    sb.Append(c);

                    while (!sr.IsEnd)
                    {
                        char paramChar = sr.ReadChar();
                        if (!char.IsLetterOrDigit(paramChar))
                        {
                            break;
                        }

                        sb.Append(paramChar);
                    }

                    parameters.Add(new ParsedParameter(sb.ToString(), start));
                }
            }

            return parameters;
        }

        /// <summary>
        /// Each value's runtime type chooses a SqlDbType. Null and DBNull become NVarChar and are
        /// later written as NULL. Signed and unsigned integers share a type, and a double maps to
        /// Decimal. Any other type throws NotSupportedException before any text is built.
        /// </summary>
        public string BuildQuery(Dictionary<string, object> inputParameters)
        {
            List<QueryInputParameter> parameters = new List<QueryInputParameter>();
            foreach (KeyValuePair<string, object> kvp in inputParameters)
            {
                string name = kvp.Key;
                object value = kvp.Value;

                QueryInputParameter qip = new QueryInputParameter();
                qip.Name = name;
                qip.Value = value;

                if (value == null || Convert.IsDBNull(value))
                {
                    qip.DbType = SqlDbType.NVarChar;
                }
                else if (value is string)
                {
                    qip.DbType = SqlDbType.NVarChar;
                }
                else if (value is int || value is uint)
                {
                    qip.DbType = SqlDbType.Int;
                }
                else if (value is short || value is ushort)
                {
                    qip.DbType = SqlDbType.SmallInt;
                }
                else if (value is long || value is ulong)
                {
                    qip.DbType = SqlDbType.BigInt;
                }
                else if (value is float)
                {
                    qip.DbType = SqlDbType.Float;
                }
                else if (value is double)
                {
                    qip.DbType = SqlDbType.Decimal;
                }
                else if (value is byte[])
                {
                    qip.DbType = SqlDbType.VarBinary;
                }
                else if (value is DateTime)
                {
                    qip.DbType = SqlDbType.DateTime;
                }
                else if (value is DateTimeOffset)
                {
                    qip.DbType = SqlDbType.DateTimeOffset;
                }
                else
                {
                    throw new NotSupportedException("Could not convert value of type: " + value.GetType().Name);
                }

                parameters.Add(qip);
            }

            return this.BuildQuery(parameters);
        }

        public string BuildQuery(IEnumerable<QueryInputParameter> inputParameters)
        {
            if (inputParameters == null)
            {
                return this.Query;
            }

            // Make sure we have something to parse and keys to use in the parse
            if (this.ParsedParameters.Count <= 0)
            {
                return this.Query;
            }

            StringBuilder sb = new StringBuilder();

            Dictionary<string, QueryInputParameter> parameters = new Dictionary<string, QueryInputParameter>(StringComparer.OrdinalIgnoreCase);
            foreach (QueryInputParameter param in inputParameters)
            {
                // Two inputs whose names differ only in case make Add throw ArgumentException.
                parameters.Add(param.Name, param);
            }

            if (parameters.Count <= 0)
            {
                return this.Query;
            }

            // Copies the text between parameters and appends each replacement. For "A = @p1 AND"
            // with @p1 = 5: Substring(0, 4) gives "A = ", index moves to End 7, "5" is appended,
            // and the tail " AND" completes "A = 5 AND".
            int index = 0;
            foreach(ParsedParameter param in this.ParsedParameters)
            {
                sb.Append(this.Query.Substring(index, param.Start - index));
                index = param.End;

                if (parameters.ContainsKey(param.ParameterName))
                {
                    sb.Append(parameters[param.ParameterName].ToSqlString());
                }
                else
                {
                    // An unmatched name is written back as it was, so the query keeps the original
                    // @name in that place.
                    sb.Append(param.ParameterName);
                }
            }

            // Appends the text after the last parameter, if there is any.
            if (index < this.Query.Length)
                sb.Append(this.Query.Substring(index));

            return sb.ToString();
        }

        /// <summary>
        /// Parses and fills in one call, so the query is parsed again on every call.
        /// </summary>
        public static string BuildQuery(string query, Dictionary<string, object> inputParameters)
        {
            ParameterizedQueryBuilder pqb = new ParameterizedQueryBuilder(query);
            return pqb.BuildQuery(inputParameters);
        }
    }
}
