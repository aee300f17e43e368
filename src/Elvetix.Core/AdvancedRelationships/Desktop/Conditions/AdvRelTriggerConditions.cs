/*
 * Desktop advanced-relationship trigger conditions: a list that filters conditions by kind, and
 * condition classes that keep all their settings as text in InternalData Misc1 to Misc3. Each
 * property converts on every read and write, with source fields and setting keys held as string
 * keys and enum values held as integer text. Field-value conditions match with a case-insensitive
 * regular expression, and client-setting conditions with a case-insensitive string compare.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Elvetix.Core.Configuration.Settings;
using Elvetix.Core.Vars;

namespace Elvetix.Core.AdvancedRelationships.Desktop.Conditions
{
    public class AdvRelTriggerConditionsCollection : List<AdvRelTriggerConditionBase>
    {
        public AdvRelTriggerConditionsCollection() { }

        public AdvRelTriggerConditionsCollection(IEnumerable<AdvRelTriggerConditionBase> conditions) : base(conditions) { }

        public AdvRelTriggerConditionBase[] GetTriggerConditions(AdvRelConditionType conditionType)
        {
            // Filters on the ConditionType each item reports, not on its class, and returns an
            // empty array when nothing matches.
            return this.Where(c => c.ConditionType == conditionType).ToArray();
        }

        public T[] GetTriggerConditions<T>() where T : AdvRelTriggerConditionBase
        {
            // Filters on runtime class, so subclasses of T are included and null entries are
            // skipped.
            return this.OfType<T>().ToArray();
        }

        /// <summary>The field-value condition on the given field, or null.</summary>
        public FieldValueChangedCondition GetSourceField(AdvRelSourceField field)
        {
            // When several conditions name the same field, the first one in list order wins.
            return this.OfType<FieldValueChangedCondition>().FirstOrDefault(c => c.Field == field);
        }

        /// <summary>True when a field-value-changed condition names the field (or any field).</summary>
        public bool HasTriggerField(AdvRelSourceField field)
        {
            // A condition on the Any field answers true for every field asked about, and a
            // condition with no field set is skipped.
            return this.OfType<FieldValueChangedCondition>().Any(c => c.ConditionType == AdvRelConditionType.FieldValueChanged
                && c.Field != null && (c.Field == field || c.Field.Field == AdvRelSourceFields.Any));
        }
    }

    /// <summary>Misc1 the field key, Misc2 a regular expression the value must match (empty: any value), Misc3 "1" when required.</summary>
    public class FieldValueChangedCondition : AdvRelTriggerConditionBase
    {
        public override AdvRelConditionType ConditionType { get { return AdvRelConditionType.FieldValueChanged; } }

        public AdvRelSourceField Field
        {
            // Empty Misc1 reads as null, and assigning null stores null, so an unset field reads
            // back as null.
            get { return String.IsNullOrEmpty(InternalData.Misc1) ? null : new AdvRelSourceField(InternalData.Misc1); }
            set { InternalData.Misc1 = value == null ? null : value.ToStringKey(); }
        }

        public string MatchPattern
        {
            get { return InternalData.Misc2; }
            set { InternalData.Misc2 = value; }
        }

        public bool IsRequired
        {
            // Reads "1" or "true" in any case as required; the setter writes only "1" or "0", so
            // "0", "false", empty or null read as not required.
            get { return InternalData.Misc3 == "1" || String.Equals(InternalData.Misc3, "true", StringComparison.OrdinalIgnoreCase); }
            set { InternalData.Misc3 = value ? "1" : "0"; }
        }

        public bool IsMatch(string value)
        {
            // An empty pattern matches every value, null included.
            if (String.IsNullOrEmpty(MatchPattern))
                return true;
            // A null value is tested as an empty string, and an unanchored pattern may match
            // anywhere, so "ab" matches "XAB1"; an invalid pattern throws when matched.
            return Regex.IsMatch(value ?? String.Empty, MatchPattern, RegexOptions.IgnoreCase);
        }
    }

    /// <summary>Misc1 the key code, Misc2 the modifier keys (both as numbers).</summary>
    public class KeyPressCondition : AdvRelTriggerConditionBase
    {
        public override AdvRelConditionType ConditionType { get { return AdvRelConditionType.KeyPress; } }

        public Keys KeyCode
        {
            // Stored as the integer value of Keys; empty reads None, and text that is not an
            // integer throws.
            get { return String.IsNullOrEmpty(InternalData.Misc1) ? Keys.None : (Keys)Convert.ToInt32(InternalData.Misc1); }
            set { InternalData.Misc1 = ((int)value).ToString(); }
        }

        public Keys ModifierKeys
        {
            // Modifiers are kept apart from the key code in Misc2, and the same integer storage
            // and empty-means-None rule apply.
            get { return String.IsNullOrEmpty(InternalData.Misc2) ? Keys.None : (Keys)Convert.ToInt32(InternalData.Misc2); }
            set { InternalData.Misc2 = ((int)value).ToString(); }
        }
    }

    /// <summary>Misc1 the key of the field that must have the focus.</summary>
    public class FocusedFieldCondition : AdvRelTriggerConditionBase
    {
        public override AdvRelConditionType ConditionType { get { return AdvRelConditionType.FocusedField; } }

        public AdvRelSourceField Field
        {
            get { return String.IsNullOrEmpty(InternalData.Misc1) ? null : new AdvRelSourceField(InternalData.Misc1); }
            set { InternalData.Misc1 = value == null ? null : value.ToStringKey(); }
        }
    }

    /// <summary>Misc1 the client setting key, Misc2 the comparison (number), Misc3 the value compared with.</summary>
    public class ClientConfigValueCondition : AdvRelTriggerConditionBase
    {
        public override AdvRelConditionType ConditionType { get { return AdvRelConditionType.ClientConfigValue; } }

        public IntraField<ClientSettingsKey> SettingKey
        {
            get { return String.IsNullOrEmpty(InternalData.Misc1) ? null : new IntraField<ClientSettingsKey>(InternalData.Misc1); }
            set { InternalData.Misc1 = value == null ? null : value.ToStringKey(); }
        }

        public ClientConfigComparisonType ComparisonType
        {
            // Empty Misc2 reads as None, which makes IsMatch return true.
            get { return String.IsNullOrEmpty(InternalData.Misc2) ? ClientConfigComparisonType.None : (ClientConfigComparisonType)Convert.ToInt32(InternalData.Misc2); }
            set { InternalData.Misc2 = ((int)value).ToString(); }
        }

        public string Value
        {
            get { return InternalData.Misc3; }
            set { InternalData.Misc3 = value; }
        }

        /// <summary>Compares ignoring case; empty and null are the same.</summary>
        public bool IsMatch(string settingValue)
        {
            // Null and empty both compare as empty, and case is ignored, so a setting "YES"
            // against Value "yes" is equal and NotEquals returns false.
            bool equal = String.Equals(settingValue ?? String.Empty, Value ?? String.Empty, StringComparison.OrdinalIgnoreCase);
            switch (ComparisonType)
            {
                case ClientConfigComparisonType.Equals: return equal;
                case ClientConfigComparisonType.NotEquals: return !equal;
                // None or any other comparison type always counts as a match.
                default: return true;
            }
        }
    }

    /// <summary>Misc1 the event (number).</summary>
    public class EventTriggerCondition : AdvRelTriggerConditionBase
    {
        public override AdvRelConditionType ConditionType { get { return AdvRelConditionType.Event; } }

        public EventTriggerType Event
        {
            // Empty Misc1 reads as None; other stored text must be an integer or the read throws.
            get { return String.IsNullOrEmpty(InternalData.Misc1) ? EventTriggerType.None : (EventTriggerType)Convert.ToInt32(InternalData.Misc1); }
            set { InternalData.Misc1 = ((int)value).ToString(); }
        }
    }
}
