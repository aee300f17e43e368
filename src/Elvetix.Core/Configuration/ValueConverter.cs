using System;
using System.Reflection;

namespace Elvetix.Core.Configuration
{
    public class ValueConverter
    {
        /// <summary>
        /// Returns false and a null result when conversion fails. Parsing follows the current
        /// culture.
        /// </summary>
        public static bool TryConvert(Type convertToType, string value, out object result)
        {
            result = null;
            try
            {
                if (IsNullableType(convertToType))
                {
                    // For a nullable target type, null or an empty string becomes null and counts
                    // as success.
                    if (String.IsNullOrEmpty(value))
                    {
                        result = null;
                    }
                    else
                    {
                        Type elementType = convertToType.GetGenericArguments()[0];
                        result = Convert.ChangeType(value, elementType);
                    }
                }
                else if (convertToType.IsEnum)
                {
                    // Enum names are matched ignoring case, and numeric strings are accepted as
                    // well.
                    result = Enum.Parse(convertToType, value, true);
                }
                else
                {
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
            bool converted = TryConvert(typeof(T), value, out resultObject);

            // When T is a value type that is not nullable and conversion failed, this cast of null
            // throws.
            result = (T)resultObject;
            return converted;
        }

        private static bool IsNullableType(Type type)
        {
            return type.IsGenericType
                && type.GetGenericTypeDefinition() == typeof(Nullable<>);
        }
    }
}
