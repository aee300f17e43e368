/*
 * Holds one query input value together with the SqlDbType that decides how ToSqlString writes it
 * as a SQL literal. ParameterizedQueryBuilder splices these literals into query text in place of
 * @names, so each branch must produce text that SQL reads as a single value.
 */
using Elvetix.Core.ConfigurationSets;
using Elvetix.Core.Utilities;
using System;
using System.Data;
using System.Globalization;

namespace Elvetix.Core.ConfigurationSets
{
    public class QueryInputParameter
    {
        public string Name { get; set; }

        public object Value { get; set; }

        public System.Data.SqlDbType DbType { get; set; }

        /// <summary>
        /// Returns a SQL friendly string of the parameter that can be used to replace a token. This method must be used to provide injection safe values.
        /// </summary>
        /// <returns></returns>
        public string ToSqlString()
        {
            // Null or DBNull becomes the bare keyword NULL, whatever the DbType.
            if (this.Value == null || Convert.IsDBNull(this.Value))
                return "NULL";

            switch (DbType)
            {
                case SqlDbType.NChar:
                case SqlDbType.NText:
                case SqlDbType.NVarChar:
                    // Unicode types get the N prefix after quotes are doubled, so O'Brien becomes
                    // N'O''Brien' and an empty string gives N''.
                    return "N'" + this.EscapeSqlString(Convert.ToString(this.Value)) + "'";

                case SqlDbType.Char:
                case SqlDbType.UniqueIdentifier:
                case SqlDbType.Text:
                case SqlDbType.VarChar:
                    return "'" + this.EscapeSqlString(Convert.ToString(this.Value)) + "'";

                case SqlDbType.Binary:
                case SqlDbType.Image:
                case SqlDbType.VarBinary:
                    if (!(this.Value is byte[]))
                        throw new ArgumentException("The value must be of type byte[]");
                    // Binary types require a byte[]; the text from StringEx.ByteArrayToString
                    // follows a 0x prefix.
                    return "0x" + StringEx.ByteArrayToString((byte[])this.Value);

                case SqlDbType.BigInt:
                case SqlDbType.Decimal:
                case SqlDbType.Float:
                case SqlDbType.Int:
                case SqlDbType.SmallInt:
                case SqlDbType.TinyInt:
                    // The value is formatted with the invariant culture and written out only if it
                    // parses as a finite double. So 3.5 gives "3.5" and the string "42" gives
                    // "42", while text such as "1 OR 1=1" or NaN throws.
                    string number = Convert.ToString(this.Value, CultureInfo.InvariantCulture);
                    double parsed;
                    if (!double.TryParse(number, NumberStyles.Float, CultureInfo.InvariantCulture, out parsed) || double.IsNaN(parsed) || double.IsInfinity(parsed))
                        throw new ArgumentException("The value must be numeric");
                    return number;

                case SqlDbType.DateTime:
                case SqlDbType.Date:
                case SqlDbType.DateTime2:
                    // Only a DateTime value is accepted; it is written as quoted text to the
                    // millisecond, so finer ticks are dropped.
                    if (!(this.Value is DateTime))
                        throw new ArgumentException("The value must be of type DateTime");
                    DateTime dt = (DateTime)this.Value;
                    // Support a low level of percision for now
                    return "'" + dt.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) + "'";

                // Any other DbType, such as Bit, throws NotImplementedException.
                default:
                    throw new NotImplementedException("Type: " + DbType.ToString() + " is tot currently implemented.");
            }
        }

        /// <summary>
        /// Doubling each single quote keeps the value inside its literal; null or empty input is
        /// returned as it is.
        /// </summary>
        private string EscapeSqlString(string value)
        {
            if (string.IsNullOrEmpty(value))
                return value;
            return value.Replace("'", "''");
        }
    }
}
