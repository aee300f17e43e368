/*
 * Gives typed access to settings held in a data table, keyed by IntraField values that pair a TKey
 * with an optional variable id. GetValue returns the stored value, or for a missing entry converts
 * the factory default found through the key attribute on the field and the description map.
 * SetValue either adds a new entry or updates an existing one, converting string input through the
 * setting's description, and raises SettingValueChanged after any change. The indexers build an
 * IntraField from a key and an optional id and route through GetValue and SetValue.
 */
#region Using Directives
using System;
using System.Data;
using System.Data.Common;
using System.Configuration;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Vars;
#endregion

namespace Elvetix.Core.Configuration.Providers
{
    /// <summary>
    /// Pairs a string key, fixed at construction, with a mutable value.
    /// </summary>
    public class ZenneRixSettingPropertyValue
    {
        public ZenneRixSettingPropertyValue(string key)
        {
            this.Key = key;
        }

        public string Key { get; private set; }
        public object Value { get; set; }
    }

    /// <summary>
    /// Implements a strongly typed settings provider whose keys are backed by a data table of settings.
    /// </summary>
    public abstract class ZenneRixSettingsBase<TKey> : DataTableSettingsProvider3<TKey> where TKey : struct, IComparable, IFormattable, IConvertible
    {
        /// <summary>
        /// Raised after SetValue adds or changes a value, with this instance and the field that was
        /// set.
        /// </summary>
        public event Action<object, Elvetix.Core.Vars.IntraField<TKey>> SettingValueChanged;

        public ZenneRixSettingsBase(int? profileId, SettingDescriptionsMap settingDescriptions, DataTable dt, String keyColumn, String valueColumn, String varIdColumn)
            : base(profileId, settingDescriptions, dt, keyColumn, valueColumn, varIdColumn)
        {
        }

        private void OnSettingValueChanged(Elvetix.Core.Vars.IntraField<TKey> field)
        {
            if (this.SettingValueChanged != null)
            {
                this.SettingValueChanged(this, field);
            }
        }

        public bool HasSetting(IntraField<TKey> field)
        {
            return this.SettingValues.ContainsKey(field);
        }

        /// <summary>
        /// True as soon as any stored value reports itself dirty; every element of the list is cast
        /// to ZenneRixSettingsPropertyValue.
        /// </summary>
        public bool IsDirty
        {
            get
            {
                foreach (ZenneRixSettingsPropertyValue propVal in this.SettingValuesList)
                {
                    if (propVal.IsDirty) return true;
                }
                return false;
            }
        }

        /// <summary>
        /// A null field gives null. A field with no stored value and no key attribute on its enum
        /// member also gives null.
        /// </summary>
        public object GetValue(IntraField<TKey> field)
        {
            if (field == null)
            {
                return null;
            }

            if (!this.SettingValues.ContainsKey(field))
            {
                var factoryDefaultKeyAttr = ZenneRixSettingsKeyAttribute.GetAttribute(field.Field);
                if (factoryDefaultKeyAttr == null)
                {
                    return null;
                }

                // This ensures that the setting exists as a setting
                var factoryDefaultDescription = this.SettingDescriptions[factoryDefaultKeyAttr.Key];
                // The key attribute exists but the description map has no entry for it, so the
                // field is rejected rather than reported as unset.
                if (factoryDefaultDescription == null)
                {
                    throw new ArgumentException("This is not a valid setting key: " + field.ToString());
                }
                // The default text is converted on every call and is not added to the stored
                // values.
                return factoryDefaultDescription.ConvertValue((string)factoryDefaultDescription.DefaultValue);
            }
            else
            {
                var settingsPropValue = this.SettingValues[field];
                return settingsPropValue.PropertyValue;
            }

        }

        /// <summary>
        /// A new field is copied into a fresh IntraField and passed to AddSetting with newValue
        /// unconverted. The event carries the caller's field, not the copy.
        /// </summary>
        public void SetValue(IntraField<TKey> field, object newValue)
        {
            if (!this.SettingValues.ContainsKey(field))
            {
                var newSettingKey = new IntraField<TKey>(field);
                this.AddSetting(newSettingKey, newValue);
                this.OnSettingValueChanged(field);
            }
            else
            {
                var settingsPropValue = this.SettingValues[field];
                // The equality check runs before string conversion, so a string arriving for a
                // non-string setting always counts as a change and raises the event.
                if (object.Equals(settingsPropValue.PropertyValue, newValue))
                    return;
                if (newValue is string)
                    newValue = settingsPropValue.Description.ConvertValue((string)newValue);

                settingsPropValue.PropertyValue = newValue;
                this.OnSettingValueChanged(field);
            }
        }
        /// <summary>
        /// Uses a null variable id, so this[key] and this[key, null] reach the same entry.
        /// </summary>
        public object this[TKey key]
        {
            get
            {
                return this[key, null];
            }
            set
            {
                this[key, null] = value;
            }
        }
        public object this[TKey key, int? varId]
        {
            get
            {
                return this.GetValue(new IntraField<TKey>(key, varId));
            }
            set
            {
                this.SetValue(new IntraField<TKey>(key, varId), value);
            }
        }

        private static string SerializeValue(TKey key, object value)
        {
            string serialized = null;
            if (value != null)
            {
                serialized = value.ToString();
            }

            return serialized;
        }

        /// <summary>
        /// An enum key uses its Description text and falls back to the member name when there is
        /// none. Any other key uses ToString.
        /// </summary>
        private string GetStringKey(TKey key)
        {
            string stringKey;

            if (typeof(TKey).IsEnum)
            {
                stringKey = SettingsHelper.GetEnumValueDescription((Enum)((object)key));
                if (string.IsNullOrEmpty(stringKey))
                {
                    stringKey = key.ToString();
                }
            }
            else
            {
                stringKey = key.ToString();
            }

            return stringKey;
        }

        /// <summary>
        /// Searches the properties of the runtime type, the concrete subclass, for a
        /// ZenneRixSettingAttribute whose key equals the boxed key. It returns that property's
        /// DefaultSettingValueAttribute text.
        /// </summary>
        public bool TryGetDefaultValue(TKey key, out string value)
        {
            return SettingsHelper.TryFindDefaultSettingValue(this.GetType(), key, out value);
        }
    }
}
