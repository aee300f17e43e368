/*
 * Type and date helpers used when turning report values into SQL text.
 */
using System;
using System.Windows;

namespace TalriTia.Reports.Sql
{
    public static class Utils
    {
        /// <summary>
        /// Type codes SByte through Decimal cover the built-in integer and floating-point types, so
        /// Boolean, Char and DateTime are excluded. Enums count through their underlying type code,
        /// and Nullable&lt;T&gt; is unwrapped, so int? is numeric.
        /// </summary>
        public static bool IsNumericType(Type type)
		{
			if (type == null)
				return false;

			TypeCode code = Type.GetTypeCode(type);

			if (code != TypeCode.Object)
			{
				if (code >= TypeCode.SByte && code <= TypeCode.Decimal)
					return true;
			}
			else if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
			{
				return IsNumericType(Nullable.GetUnderlyingType(type));
			}

			return false;
		}

		/// <summary>
		/// Formats the value with the pattern yyyy-MM-ddTHH:mm:ss.fff, which includes milliseconds.
		/// </summary>
		public static string DateTimeToSqlString(DateTime dt)
		{
			return dt.ToString("yyyy-MM-ddTHH:mm:ss.fff");
		}
    }
}
