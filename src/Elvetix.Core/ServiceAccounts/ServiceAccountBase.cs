/*
 * Base for service account settings objects whose account and service types come from the
 * ServiceAccountAttribute on the concrete class. Properties marked with
 * ServiceAccountPropertyAttribute form a string key-value view. SerializeProperties turns each one
 * into text keyed by the attribute's Name or else the property name. WriteProperty finds a
 * property by that same key, ignoring case, and converts the text back to the property's type.
 * Both paths scan the properties by reflection on every call, so subclasses only need the
 * attributes.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Elvetix.Core.Utilities;
using Newtonsoft.Json;

namespace Elvetix.Core.ServiceAccounts
{
    [System.Runtime.Serialization.DataContract]
    public class ServiceAccountBase
    {
        [System.Runtime.Serialization.DataMember]
        public int? Id { get; set; }

        public int? ProfileId { get; set; }

        /// <summary>
        /// The concrete class must carry ServiceAccountAttribute, since the lookup returns null
        /// without one and this property access then throws.
        /// </summary>
        public ServiceAccountType AccountType => GetServiceAccountAttribute().AccountType;

        public ServiceType ServiceType => GetServiceAccountAttribute().ServiceType;

        [System.Runtime.Serialization.DataMember]
        public string Name { get; set; }

        public override string ToString()
        {
            if (!string.IsNullOrEmpty(Name))
                return Name;

            return base.ToString();
        }

        /// <summary>
        /// The inherited lookup means a subclass of a decorated class reports its parent's
        /// attribute when it declares none of its own.
        /// </summary>
        private ServiceAccountAttribute GetServiceAccountAttribute()
        {
            var t = GetType();
            var attributes = (ServiceAccountAttribute[])t.GetCustomAttributes(typeof(ServiceAccountAttribute), true);
            if (attributes != null && attributes.Length > 0)
                return attributes[0];
            return null;
        }

        /// <summary>
        /// Maps each public property carrying ServiceAccountPropertyAttribute, inherited ones
        /// included, to its first such attribute; properties without it are left out of both
        /// serialization and WriteProperty.
        /// </summary>
        private Dictionary<PropertyInfo, ServiceAccountPropertyAttribute> GetServiceAccountProperties()
        {
            var properties = new Dictionary<PropertyInfo, ServiceAccountPropertyAttribute>();
            var type = GetType();
            var propInfos = type.GetProperties();
            foreach (var propInfo in propInfos)
            {
                var attributes =
                    (ServiceAccountPropertyAttribute[])propInfo.GetCustomAttributes(
                        typeof(ServiceAccountPropertyAttribute), true);

                if (attributes != null && attributes.Length > 0)
                {
                    properties.Add(propInfo, attributes[0]);
                }
            }
            return properties;
        }

        /// <summary>
        /// Returns one entry per marked property, and a null value stays as a null entry rather
        /// than being dropped. Two properties that resolve to the same key make Dictionary.Add
        /// throw ArgumentException.
        /// </summary>
        public Dictionary<string, string> SerializeProperties()
        {
            var serviceAccountProperties = GetServiceAccountProperties();
            var serialized = new Dictionary<string, string>(serviceAccountProperties.Count);

            foreach (var sprops in serviceAccountProperties)
            {
                var propInfo = sprops.Key;
                var propAttr = sprops.Value;

                var saPropName = propInfo.Name;
                if (!string.IsNullOrEmpty(propAttr.Name))
                    saPropName = propAttr.Name;

                var propValue = propInfo.GetValue(this, null);
                var serializedValue = SerializeProperty(propValue);

                serialized.Add(saPropName, serializedValue);
            }
            return serialized;
        }

        /// <summary>
        /// Picks a text form by the runtime type, tested in order. Null or DBNull give null and
        /// strings pass through. Enums give their member name, numeric types use ToString in the
        /// current culture, byte arrays become hex and anything else becomes indented JSON.
        /// </summary>
        private string SerializeProperty(object value)
        {
            if (value == null)
                return null;

            if (Convert.IsDBNull(value))
                return null;

            var type = value.GetType();

            if (value is string)
            {
                return (string)value;
            }
            else if (type.IsEnum)
            {
                return value.ToString();
            }
            else if (Convert2.IsNumericType(type))
            {
                return value.ToString();
            }
            else if (value is byte[])
            {
                // Example: bytes 0x0A and 0xFF give "0x0AFF", because BitConverter yields "0A-FF"
                // and the dashes are stripped.
                return "0x" + BitConverter.ToString((byte[])value).Replace("-", "");
            }
            else if (value != null)
            {
                // Indented JSON keeps line breaks inside the stored value; DeserializeProperty
                // reads it back with JsonConvert for class and generic target types.
                return JsonConvert.SerializeObject(value, Formatting.Indented);
            }

            return Convert.ToString(value);
        }

        /// <summary>
        /// Converts back by the declared property type, not by inspecting the stored text. A null
        /// string yields null for every target type.
        /// </summary>
        private object DeserializeProperty(Type targetType, string value)
        {
            if (value == null)
                return null;

            if (targetType.Equals(typeof(string)))
            {
                return value;
            }
            else if (targetType.IsEnum)
            {
                // Enum.Parse here ignores case. When EnumEx.IsDefined rejects the text, the result
                // is the enum's zero value from Activator.CreateInstance rather than an exception.
                if (EnumEx.IsDefined(targetType, value, true))
                {
                    return Enum.Parse(targetType, value, true);
                }
                return Activator.CreateInstance(targetType);
            }
            else if (targetType.Equals(typeof(byte[])))
            {
                throw new NotImplementedException("byte array deserialization is not yet implemented");
            }
            else if (Convert2.IsNumericType(targetType))
            {
                // Convert.ChangeType parses with the current culture and throws FormatException or
                // OverflowException for text that does not fit, e.g. "300" into a byte.
                return Convert.ChangeType(value, targetType);
            }
            else if (targetType.IsClass || targetType.IsGenericType)
            {
                return JsonConvert.DeserializeObject(value, targetType);
            }
            // Remaining types go through Convert.ChangeType, which handles IConvertible targets
            // and throws InvalidCastException for others.
            return Convert.ChangeType(value, targetType);
        }

        /// <summary>
        /// Returns false and leaves the object untouched when no marked property matches the name.
        /// Conversion errors from DeserializeProperty propagate as exceptions rather than as false.
        /// </summary>
        public bool WriteProperty(string propertyName, string serializedValue)
        {
            var propInfo = GetProperty(propertyName);
            if (propInfo == null)
                return false;

            var targetType = propInfo.PropertyType;
            var deserialized = DeserializeProperty(targetType, serializedValue);

            propInfo.SetValue(this, deserialized, null);
            return true;
        }

        /// <summary>
        /// Uses the same key SerializeProperties emits, the attribute Name if set or else the
        /// property name, compared ignoring case. The output of one therefore feeds straight into
        /// the other, and the first match in reflection order wins.
        /// </summary>
        private PropertyInfo GetProperty(string propertyName)
        {
            var properties = GetServiceAccountProperties();
            foreach (var properytAttr in properties)
            {
                var serviceAccountPropertyName = properytAttr.Key.Name;
                if (!string.IsNullOrEmpty(properytAttr.Value.Name))
                    serviceAccountPropertyName = properytAttr.Value.Name;

                if (string.Equals(propertyName, serviceAccountPropertyName, StringComparison.OrdinalIgnoreCase))
                {
                    return properytAttr.Key;
                }
            }
            return null;
        }
    }
}
