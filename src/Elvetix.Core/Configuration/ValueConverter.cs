/*
 * Converts a string to a type known only at run time. Any exception is caught and reported as
 * false. Nullable targets treat null or empty text as a successful null and otherwise convert to
 * the underlying type. Enums parse ignoring case, and other types go through Convert.ChangeType.
 */
using System;
using System.Reflection;

namespace Elvetix.Core.Configuration
{
    public class ValueConverter
    {
        public static bool TryConvert(Type convertToType, string value, out object result)
        {
            result = null;
            try
            {
                if (IsNullableType(convertToType))
                {
                    if (String.IsNullOrEmpty(value))
                    {
                        result = null;
                    }
                    else
                    {
                        // The value converts as the element type does, enums included.
                        return TryConvert(convertToType.GetGenericArguments()[0], value, out result);
                    }
                }
                else if (convertToType.IsEnum)
                {
                    // Enum.Parse ignores case here and also accepts numeric text, so "1" and a
                    // member name both parse.
                    result = Enum.Parse(convertToType, value, true);
                }
                else
                {
                    // "42" to int gives 42. "abc" throws FormatException, which the catch turns
                    // into false.
                    result = Convert.ChangeType(value, convertToType);
                }
            }
            catch
            {
                return false;
            }
            return true;
        }

        public static bool TryConvert<T>(string value, out T result)
        {
            object resultObject;
            // For a Nullable T, a null result casts cleanly to a null T.
            bool converted = TryConvert(typeof(T), value, out resultObject);

            // When conversion failed, result is the default value of T.
            result = converted ? (T)resultObject : default(T);
            return converted;
        }

        private static bool IsNullableType(Type type)
        {
            return type.IsGenericType
                && type.GetGenericTypeDefinition() == typeof(Nullable<>);
        }
    }
}
