using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace Elvetix.Core.Utilities
{
    public class EnumEx
    {
        /// <summary>
        /// Check if enum is of given object (flag)
        /// </summary>
        public static bool Has<T>(T enumValue, T containsValue)
            where T : struct
        {
            return (((int)(object)enumValue & (int)(object)containsValue) == (int)(object)containsValue);
        }

        public static T Add<T>(T enumValue, T addValue)
            where T : struct
        {
            return (T)(object)((int)(object)enumValue | (int)(object)addValue);
        }

        public static T Remove<T>(T enumValue, T removeValue)
            where T : struct
        {
            // Clears the bits of removeValue, so removing a combined flag clears each of its bits.
            return (T)(object)((int)(object)enumValue & ~(int)(object)removeValue);
        }

        public static bool IsDefined(System.Type enumType, object value, bool bIgnoreCase)
        {

            long longValue;

            // See if string value is numeric.
            // If so, we need to handle it differently
            if (value is string && long.TryParse((string)value, out longValue))
            {
                Type underlyingType = Enum.GetUnderlyingType(enumType);

                return Enum.IsDefined(enumType, Convert.ChangeType(longValue, underlyingType));
            }

            if (!bIgnoreCase)
            {
                return Enum.IsDefined(enumType, value);
            }

            // Case-insensitive matching is only possible by comparing names one by one, because
            // Enum.IsDefined is case-sensitive.
            if (value is string)
            {
                var names = Enum.GetNames(enumType);
                foreach (var name in names)
                {
                    if (string.Equals(name, (string)value, StringComparison.OrdinalIgnoreCase))
                    {
                        return true;
                    }
                }

                return false;
            }

            return Enum.IsDefined(enumType, value);
        }

        /// <summary>
        /// Accepts a member name, a numeric string or a number, and matches numbers by value rather
        /// than by range, so an undefined value returns false; result is default on failure.
        /// </summary>
        public static bool TryParse<TEnum>(object value, bool bIgnoreCase, out TEnum result) where TEnum : struct
        {
            if (!typeof (TEnum).IsEnum)
                throw new ArgumentException("Not an enum Type", "enumType");

            result = default(TEnum);

            if (value == null)
            {
                return false;
            }


            var values = Enum.GetValues(typeof (TEnum));
            var names = Enum.GetNames(typeof (TEnum));

            if (value is string)
            {
                // IsNumeric also accepts commas, decimals and exponents, which long.TryParse may
                // reject, for example "1.5".
                if (StringEx.IsNumeric((string) value))
                {
                    long longValue;
                    if (!long.TryParse((string) value, out longValue))
                    {
                        return false;
                    }
                    int i = 0;

                    foreach (var enumValue in values)
                    {
                        if (Convert.ToInt64(enumValue) == longValue)
                        {
                            result = (TEnum) enumValue;
                            return true;
                        }

                        i++;
                    }
                }
                else
                {
                    int i = 0;

                    foreach (var name in names)
                    {
                        if (string.Equals(name, (string)value, bIgnoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal))
                        {
                            // Relies on GetNames and GetValues listing members in the same order
                            // so index i pairs a name with its value.
                            result = (TEnum)values.GetValue(i);
                            return true;
                        }

                        i++;
                    }
                }
            }
            else
            {
                // Non-string values must be convertible to Int64, or Convert throws.
                var longValue = Convert.ToInt64(value);
                int i = 0;

                foreach (var enumValue in values)
                {
                    if (Convert.ToInt64(enumValue) == longValue)
                    {
                        result = (TEnum)enumValue;
                        return true;
                    }

                    i++;
                }
            }

            return false;
        }

        /// <summary>
        /// Enum.IsDefined throws when value is neither of the underlying type, an instance of
        /// enumType, nor a string, so mismatched numeric types fail instead of returning the
        /// fallback.
        /// </summary>
        public static object Parse(System.Type enumType, object value, object valueToReturnIfNotDefined)
        {
            if (enumType == null)
            {
                throw new ArgumentNullException("enumType");
            }

            if (value == null)
            {
                throw new ArgumentNullException("value");
            }

            if (Enum.IsDefined(enumType, value))
            {
                return Enum.Parse(enumType, value.ToString());
            }

            return valueToReturnIfNotDefined;
        }

        /// <summary>
        /// Gets an attribute on an enum field value
        /// </summary>
        /// <typeparam name="T">The type of the attribute you want to retrieve</typeparam>
        /// <param name="enumValue">The enum value</param>
        /// <returns>The attribute of type T that exists on the enum value</returns>
        public static T[] GetAttribute<T>(object enumValue) where T : Attribute
        {
            string enumString = enumValue.ToString();

            Type type = enumValue.GetType();

            if (!type.IsEnum)
            {
                return null;
            }
            // Get the enum field.
            var field = type.GetField(enumString);
            if (field == null)
            {
                return null;
            }
            object[] attributes = field.GetCustomAttributes(typeof(T), false);

            if (attributes == null || attributes.Length == 0)
            {
                return null;
            }

            return (T[])attributes;
        }

        /// <summary>
        /// Gets the values as a sorted Dictionary object
        /// </summary>
        public static Dictionary<Enum, string> GetValueDictionary<TEnum>()
            where TEnum : struct, IConvertible
        {
            System.Type type = typeof(TEnum);

            if (!type.IsEnum)
            {
                throw new ArgumentException("This must be a System.Enum.");
            }

            // Get the values
            var enumValues = Enum.GetValues(type);
            // Sorting by numeric value keeps ascending order for callers that enumerate the
            // result.
            Array.Sort(enumValues);

            // Create the dictionary
            var dict = new Dictionary<Enum, string>(enumValues.Length);
            foreach (Enum item in enumValues)
            {
                dict[item] = item.ToString();
            }

            return dict;
        }


        /// <summary>
        /// Gets an array of the enabled flags
        /// </summary>
        /// <typeparam name="TEnum">Type of enum</typeparam>
        /// <param name="value">Enum</param>
        /// <returns><c>int[]</c></returns>
        public static int[] GetEnabledFlags<TEnum>(TEnum value)
            where TEnum : struct, IConvertible
        {
            if (!typeof(TEnum).IsEnum)
            {
                throw new ArgumentException("This must be a System.Enum.");
            }

            var l = new List<int>();

            int iEnumValue = (int)(object)value;
            int iFlag = 0;
            for (int iBit = 0; iBit < 32; iBit++)
            {
                iFlag = iEnumValue & (1 << (iBit));
                if (iFlag != 0)
                {
                    l.Add(iFlag);
                }
            }
            return l.ToArray();
        }


        /// <summary>
        /// Gets the Description attribute, if there is one of an enum. If there is no description attribute then
        /// function will return null.
        /// </summary
        /// <param name="enumValueWithDescription">The enum value.</param>
        /// <returns>The description of the enum.</returns>
        public static string GetDescription(object enumValueWithDescription)
        {
            var attributes = GetAttribute<DescriptionAttribute>(enumValueWithDescription);
            if (attributes == null || attributes.Length == 0)
            {
                return null;
            }

            return attributes[0].Description;
        }

        /// <summary>
        /// Gets the DefaultValue attribute if there is one. If there is no DefaultValue attribute then
        /// function will return null.
        /// </summary
        /// <param name="enumValueWithDefaultValueAttr">The enum with DefaultValue attribute.</param>
        /// <returns>The DefaultValue of the enum.</returns>
        public static object GetDefaultValueAttribute(object enumValueWithDefaultValueAttr)
        {
            var attributes = GetAttribute<DefaultValueAttribute>(enumValueWithDefaultValueAttr);
            if (attributes == null || attributes.Length == 0)
            {
                return null;
            }

            return attributes[0].Value;
        }

        /// <summary>
        /// The name of the first member declared with this value. Where other names share the value
        /// (members added after it), Enum.ToString under Mono may give any of them.
        /// </summary>
        public static string GetDeclaredName(object enumValue)
        {
            foreach (var field in enumValue.GetType().GetFields(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static))
            {
                if (field.GetValue(null).Equals(enumValue))
                {
                    return field.Name;
                }
            }
            return enumValue.ToString();
        }
    }
}
