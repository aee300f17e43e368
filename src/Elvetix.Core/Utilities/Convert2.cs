/*
 * Static helpers for loose conversions and checks: text to boolean or integer, null and DBNull
 * treated alike, emptiness tests, deep copies of serializable objects, and detection of numeric
 * types including their nullable forms. IsEmpty builds on IsNull, and IsNumericType calls itself
 * once to unwrap Nullable<T>.
 */
using System;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;
using System.Windows.Forms;

namespace Elvetix.Core.Utilities
{
    public class Convert2
    {
        #region "Convert2"

        /// <summary>
        /// Strict variant: null or empty gives false, whitespace is trimmed, "true"/"false" match
        /// in any case, and any other text must parse as an Int32, where non-zero means true (" 2 "
        /// gives true, "0" false). Text that is neither lets the parse exception reach the caller.
        /// </summary>
        public static bool ToBoolean(string value)
        {
            if (string.IsNullOrEmpty(value))
            {
                return false;
            }

            value = value.Trim();

            // Check true/false strings and pass
            // the negative out.
            if (value.Equals("true", StringComparison.OrdinalIgnoreCase))
            {
                return true;
            }
            else if (value.Equals("false", StringComparison.OrdinalIgnoreCase))
            {
                return false;
            }

            // Finally a numeric value.
            try
            {
                return (Int32.Parse(value) != 0);
            }
            catch (Exception)
            {
                throw;
            }
            
        }


        /// <summary>
        /// Lenient variant: Convert.ToBoolean handles "true"/"false" in any case, then an Int32 is
        /// tried with non-zero meaning true, and only text fitting neither returns bDefaultValue. A
        /// null value gives false, not the default, because Convert.ToBoolean treats a null string
        /// as false.
        /// </summary>
        public static bool ToBoolean(string value, bool bDefaultValue)
        {
            // Try basic Convert (true/false only).
            
            try
            {
                return System.Convert.ToBoolean(value);
            }
            catch (Exception)
            {

                int i = 0;

                if (Int32.TryParse(value, out i))
                {
                    return (i != 0);
                }
            }


            return bDefaultValue;
        }

        public static int ToInt32(string value, int defaultValue)
        {
            int i;

            if (Int32.TryParse(value, out i))
            {
                return i;
            }

            return defaultValue;

        }



        public static bool IsNull(object value)
        {
            if ((value == null) || System.Convert.IsDBNull(value))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Empty means null, DBNull, the empty string or a zero TimeSpan; a whitespace-only string
        /// or a zero number is not empty.
        /// </summary>
        public static bool IsEmpty(object value)
        {
            if (IsNull(value))
            {
                return true;
            }

            if (value is string)
            {
                if (string.Equals((string)value, string.Empty))
                {
                    return true;
                }
            }
            else if (value is TimeSpan && ((TimeSpan)value == TimeSpan.FromSeconds(0)))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Deep copy by a BinaryFormatter round trip through an in-memory stream, so the whole
        /// object graph must be serializable; the check looks at the static type T, not the runtime
        /// type of source.
        /// </summary>
        public static T Clone<T>(T source)
        {
            if (!typeof(T).IsSerializable)
            {
                throw new ArgumentException("The type must be serializable.", "source");
            }

            // Don't serialize a null object, simply return the default for that object
            if (Object.ReferenceEquals(source, null))
            {
                return default(T);
            }

            BinaryFormatter formatter = new BinaryFormatter();
            using (Stream stream = new MemoryStream())
            {
                formatter.Serialize(stream, source);
                // Rewind so Deserialize reads back what was just written.
                stream.Seek(0, SeekOrigin.Begin);
                return (T)formatter.Deserialize(stream);
            }
        }

        public static bool IsNumericType(Type type)
        {
            if (type == null)
            {
                return false;
            }

            // Type.GetTypeCode reports an enum by its underlying integer type, so enum types count
            // as numeric; Char and Boolean do not.
            switch (Type.GetTypeCode(type))
            {
                case TypeCode.Byte:
                case TypeCode.Decimal:
                case TypeCode.Double:
                case TypeCode.Int16:
                case TypeCode.Int32:
                case TypeCode.Int64:
                case TypeCode.SByte:
                case TypeCode.Single:
                case TypeCode.UInt16:
                case TypeCode.UInt32:
                case TypeCode.UInt64:
                    return true;
                case TypeCode.Object:
                    // Nullable<T> reports TypeCode.Object, so its underlying type is checked
                    // instead: int? leads to Int32 and yields true.
                    if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
                    {
                        return IsNumericType(Nullable.GetUnderlyingType(type));
                    }
                    return false;
            }
            return false;
        }



        #endregion
    }

}
