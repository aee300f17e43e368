/*
 * Uses reflection to collect the properties of a settings class that carry a
 * ZenneRixSettingAttribute, descending into properties marked as settings groups so that nested
 * settings appear in one flat list. From that list it finds a property by its key, reads a
 * property's DefaultSettingValueAttribute, or builds System.Configuration SettingsProperty objects
 * named after each key for a settings provider to load and save. The enum helpers read Description
 * and ZenneRixSettingsKey attributes from the field behind an enum value, and they also supply the
 * key text used to name each SettingsProperty.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Reflection;
using Elvetix.Core.Utilities;
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Providers
{
    [AttributeUsage(AttributeTargets.Property)]
    public class SettingsGroupAttribute : Attribute
    {
        public SettingsGroupAttribute() { }
    }

    public static class SettingsHelper
    {
        /// <summary>
        /// Searches the flattened list, group members included, and returns the first property
        /// whose attribute key equals the given key, or null.
        /// </summary>
        public static PropertyInfo FindPropertyWithZenneRixSettingKey(Type settingsClassType, object key)
        {
            List<PropertyInfo> settings = GetIntraSettingsProperties(settingsClassType);
            foreach (var p in settings)
            {
                var settingAttributes = p.GetCustomAttributes(typeof(ZenneRixSettingAttribute), false);
                if (settingAttributes != null && settingAttributes.Length > 0)
                {
                    ZenneRixSettingAttribute settingAttribute = (settingAttributes[0] as ZenneRixSettingAttribute);

                    // Equals on a boxed enum is true only for the same enum type and value, so a
                    // plain int with the same number does not match an enum key.
                    if (settingAttribute.Key.Equals(key))
                    {
                        return p;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Returns false both when no property has the key and when the property has no
        /// DefaultSettingValueAttribute; only the first such attribute's text is returned.
        /// </summary>
        public static bool TryFindDefaultSettingValue(Type settingsClassType, object key, out string value)
        {
            value = null;
            var property = FindPropertyWithZenneRixSettingKey(settingsClassType, key);
            if (property == null)
            {
                return false;
            }
            var defaultSettingAttributes = property.GetCustomAttributes(typeof(DefaultSettingValueAttribute), false);
            if (defaultSettingAttributes != null && defaultSettingAttributes.Length > 0)
            {
                var defaultSetting = (DefaultSettingValueAttribute)defaultSettingAttributes[0];
                value = defaultSetting.Value;
                return true;
            }

            return false;
        }

        /// <summary>
        /// Wraps the list from GetIntraSettingsPropertyList in a SettingsPropertyCollection; Add
        /// throws if two settings resolve to the same key text.
        /// </summary>
        public static SettingsPropertyCollection GetIntraSettingsPropertyCollection(Type settingsPropertyCollection)
        {
            var propertyList = GetIntraSettingsPropertyList(settingsPropertyCollection);

            var settingsProperties = new SettingsPropertyCollection();
            foreach (var p in propertyList)
            {
                settingsProperties.Add(p);
            }

            return settingsProperties;
        }

        /// <summary>
        /// Walks the public properties of the type. A property marked SettingsGroupAttribute is not
        /// added itself; the settings of its property type are added in its place, recursively. Any
        /// other property is added only when it carries a ZenneRixSettingAttribute.
        /// </summary>
        public static List<PropertyInfo> GetIntraSettingsProperties(Type settingClassType)
        {
            var properties = settingClassType.GetProperties();

            var settings = new List<PropertyInfo>();

            //
            //  Preprocess the list of PropertyInfos to handle any nested types.
            //
            foreach (var propertyInfo in properties)
            {
                var groupTypeAttributes = propertyInfo.GetCustomAttributes(typeof(SettingsGroupAttribute), false);
                if (groupTypeAttributes != null && groupTypeAttributes.Length > 0)
                {
                    // This type is a settings group
                    settings.AddRange(GetIntraSettingsProperties(propertyInfo.PropertyType));
                }
                else
                {
                    var settingAttributes = propertyInfo.GetCustomAttributes(typeof(ZenneRixSettingAttribute), false);
                    if (settingAttributes != null && settingAttributes.Length > 0)
                    {
                        ZenneRixSettingAttribute settingProp = (settingAttributes[0] as ZenneRixSettingAttribute);
                        settings.Add(propertyInfo);
                    }
                }
            }

            return settings;
        }

        /// <summary>
        /// Builds one SettingsProperty per setting, named by the key text and serialized as a
        /// string. The default value is taken from DefaultSettingValueAttribute when one is
        /// present.
        /// </summary>
        public static List<SettingsProperty> GetIntraSettingsPropertyList(Type settingsPropertyCollectionType)
        {
            var properties = GetIntraSettingsProperties(settingsPropertyCollectionType);

            var settingsProperties = new List<SettingsProperty>();

            foreach (var propertyInfo in properties)
            {
                var settingAttributes = propertyInfo.GetCustomAttributes(typeof(ZenneRixSettingAttribute), false);
                if (settingAttributes != null && settingAttributes.Length > 0)
                {
                    ZenneRixSettingAttribute settingProp = (settingAttributes[0] as ZenneRixSettingAttribute);
                    string keyString = null;

                    // An enum key is named by its Description attribute text. Any other key is
                    // named by ToString, so an int key 5 becomes "5".
                    if (settingProp.Key.GetType().IsEnum)
                    {
                        keyString = SettingsHelper.GetEnumValueDescription((Enum)settingProp.Key);
                    }
                    else
                    {
                        keyString = settingProp.Key.ToString();

                    }

                    // An enum key with no Description yields null here and stops the whole build
                    // with an ArgumentException.
                    if (string.IsNullOrEmpty(keyString))
                    {
                        throw new ArgumentException("The setting key cannot be null or the empty string");
                    }

                    var customAttrs = propertyInfo.GetCustomAttributes(false);
                    var prop = new SettingsProperty(keyString, propertyInfo.PropertyType, null, false, null, SettingsSerializeAs.String, null, false, false);
                    prop.PropertyType = propertyInfo.PropertyType;
                    prop.SerializeAs = SettingsSerializeAs.String;
                    settingAttributes = propertyInfo.GetCustomAttributes(typeof(DefaultSettingValueAttribute), false);
                    if (settingAttributes != null && settingAttributes.Length > 0)
                    {
                        prop.DefaultValue = ((DefaultSettingValueAttribute)settingAttributes[0]).Value;
                    }
                    settingsProperties.Add(prop);
                }
            }

            return settingsProperties;
        }

        /// <summary>
        /// Looks up the enum field named by the value's ToString and returns every TAttr on it, or
        /// null when it has none.
        /// </summary>
        public static TAttr[] GetEnumValueAttribute<TAttr>(Enum value)
        {
            string enumName = value.ToString();

            var type = value.GetType();

            if (type.IsEnum == false)
            {
                return null;
            }

            var descriptionAttributes = type.GetField(enumName).GetCustomAttributes(typeof(TAttr), false);
            if (descriptionAttributes == null || descriptionAttributes.Length == 0)
            {
                return null;
            }

            var typedDescriptions = new TAttr[descriptionAttributes.Length];
            for (int i = 0; i < descriptionAttributes.Length; i++)
            {
                typedDescriptions[i] = (TAttr)descriptionAttributes[i];
            }

            return typedDescriptions;
        }

        public static string GetEnumValueDescription(Enum value)
        {
            return GetEnumValueDescription(value, null);
        }

        /// <summary>
        /// Returns the first Description text, or the given fallback when the member has no
        /// Description attribute.
        /// </summary>
        public static string GetEnumValueDescription(Enum value, string defaultDescription)
        {
            var descriptionAttributes = GetEnumValueAttribute<System.ComponentModel.DescriptionAttribute>(value);

            if (descriptionAttributes != null && descriptionAttributes.Length > 0)
            {
                return descriptionAttributes[0].Description;
            }

            return defaultDescription;
        }

        /// <summary>
        /// Prefers the key text of a ZenneRixSettingsKeyAttribute. When none is present it falls
        /// back to the numeric value, so a member equal to 7 gives "7".
        /// </summary>
        public static string GetZenneRixSettingsKey(Enum value)
        {
            var keyAttributes = GetEnumValueAttribute<ZenneRixSettingsKeyAttribute>(value);

            if (keyAttributes != null && keyAttributes.Length > 0)
            {
                return keyAttributes[0].Key;
            }
            return Convert.ToInt32(value).ToString();
        }
    }
}
