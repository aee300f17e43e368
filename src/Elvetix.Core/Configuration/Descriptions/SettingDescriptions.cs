/*
 * Declares the attributes and option classes that describe settings: attributes mark setting
 * properties and enum members with keys, display values, numeric ranges and list options, while
 * ListType and NumericRangeType hold the same details as objects. ZenneRixSettingsKeyAttribute
 * maps between an enum member and a string key in both directions, so an enum value can be found
 * again from its text key. ListType turns one stored string into an array of entries by splitting
 * on its separator and optionally trimming each entry. The numeric range types chain their
 * constructors so that any omitted increment stays at 1.
 */
#region using Directives
using System;
using System.Data.Common;
using System.Text.RegularExpressions;
using Elvetix.Core.Utilities;
#endregion

namespace Elvetix.Core.Configuration.Descriptions
{
    /// <summary>
    /// List options are given as named attribute arguments; when none are given, MaxItems is 0 and
    /// every flag is false.
    /// </summary>
    public class ListSettingTypeAttribute : Attribute
    {
        public bool AllowUserDefinedValues { get; set; }
        public int MaxItems { get; set; }
        public bool AllowDups { get; set; }
        public bool AllowBlankEntry { get; set; }
    }

    public class NumericRangeAttribute : Attribute
    {
        /// <summary>
        /// This constructor leaves Min, Max and Increment all at 0.
        /// </summary>
        public NumericRangeAttribute() { }
        /// <summary>
        /// Delegates with an increment of 1, so (1, 10) gives Min 1, Max 10, Increment 1.
        /// </summary>
        public NumericRangeAttribute(double min, double max)
            : this(min, max, 1d)
        {
        }
        public NumericRangeAttribute(double min, double max, double increment)
        {
            this.Min = min;
            this.Max = max;
            this.Increment = increment;
        }

        public double Min { get; set; }
        public double Max { get; set; }
        public double Increment { get; set; }
    }

    /// <summary>
    /// Fixes the range to 0 through 65535 with step 1, the full range of a 16-bit port number.
    /// </summary>
    public class PortNumberRangeAttribute : NumericRangeAttribute
    {
        public PortNumberRangeAttribute()
            : base(0, 65535, 1)
        {
        }
    }

    class RegexRangeAttribute
    {
        public RegexRangeAttribute()
        {

        }
    }

    public class ZenneRixSettingAttribute : Attribute
    {
        /// <summary>
        /// The key is kept as an object and SettingsHelper compares it with Equals, so a boxed enum
        /// key matches only a value of the same enum type with the same number; AllowNullValue
        /// starts true and can be turned off with a named argument.
        /// </summary>
        public ZenneRixSettingAttribute(object key)
        {
            this.Key = key;
            this.AllowNullValue = true;
        }

        public object Key { get; private set; }
        public bool AllowNullValue { get; set; }
    }

    /// <summary>
    /// We need a custom attribute to track setting keys even after they might have
    /// been mapped to concrete numeric values. This way, when exporting and importing
    /// a set of settings, we can re-map the numeric values correctly.
    /// </summary>
    public class ZenneRixSettingsKeyAttribute : Attribute
    {
        private string _key;

        public ZenneRixSettingsKeyAttribute(string key)
        {
            _key = key;
        }

        public string Key
        {
            get { return _key; }
        }

        /// <summary>
        /// Returns the first key attribute on the enum member, or null when the member has none.
        /// </summary>
        public static ZenneRixSettingsKeyAttribute GetAttribute(object enumValue)
        {
            var keyAttrs = EnumEx.GetAttribute<ZenneRixSettingsKeyAttribute>(enumValue);
            if (keyAttrs != null && keyAttrs.Length > 0)
            {
                return keyAttrs[0];
            }
            return null;
        }

        /// <summary>
        /// Scans every member of the enum in the order Enum.GetValues returns them and stops at the
        /// first one whose key attribute text equals the given key, ignoring case; for example
        /// "Port" matches a member tagged "PORT". When nothing matches, value stays default and the
        /// method returns false.
        /// </summary>
        public static bool TryGetEnumValue<TEnumValue>(string key, out TEnumValue value)
            where TEnumValue : IComparable, IFormattable, IConvertible
        {
            value = default(TEnumValue);
            foreach (var enumValue in Enum.GetValues(typeof(TEnumValue)))
            {
                // Members without a key attribute are skipped rather than matched by name.
                var keyAttr = GetAttribute(enumValue);
                if (keyAttr != null && string.Equals(keyAttr.Key, key, StringComparison.OrdinalIgnoreCase))
                {
                    value = (TEnumValue)enumValue;
                    return true;
                }
            }
            return false;
        }
    }

    public class ValueListAttribute : Attribute
    {
        public ValueListAttribute(string display, object value)
        {
            this.Display = display;
            this.Value = value;
        }

        public string Display { get; set; }
        public object Value { get; set; }
    }

    /// <summary>
    /// Use this class to define whether (and how) a string-based setting is to be a single value, or
    /// whether it is intended to be thought of as a list, in which case it allows you to split the 
    /// values using a configurable delimiter.
    /// </summary>
    public class ListType
    {
        public ListType()
        {
        }

        private SettingValueType _valueType;
        public SettingValueType ValueType
        {
            get { return _valueType; }
            // Setters are internal, so only code in this assembly can configure a list
            // description.
            internal set { _valueType = value; }
        }

        private string _separator;
        public string Separator
        {
            get { return _separator; }
            internal set { _separator = value; }
        }

        /// <summary>
        /// Trimming is on by default, so "a; b" yields "a" and "b" unless this is turned off.
        /// </summary>
        bool _bIgnoreSeparatorWhitespace = true;
        public bool IgnoreSeparatorWhitespace
        {
            get { return _bIgnoreSeparatorWhitespace; }
            internal set { _bIgnoreSeparatorWhitespace = value; }
        }

        bool _bAllowBlankEntry;
        public bool AllowBlankEntry
        {
            get { return _bAllowBlankEntry; }
            internal set { _bAllowBlankEntry = value; }
        }

        private int _maxItems;
        public int MaxItems
        {
            get { return _maxItems; }
            internal set { _maxItems = value; }
        }

        private string _itemName;
        public string ItemName
        {
            get { return _itemName; }
            internal set { _itemName = value; }
        }

        private bool _bAllowDuplicates;
        public bool AllowDuplicates
        {
            get { return _bAllowDuplicates; }
            internal set { _bAllowDuplicates = value; }
        }

        /// <summary>
        /// Splits first, then trims each entry in place when IgnoreSeparatorWhitespace is set. For
        /// example, with separator ";" the text "a; b;c" splits into "a", " b", "c" and comes back
        /// as "a", "b", "c". Blank entries such as the middle one in "a;;b" are kept, because
        /// AllowBlankEntry, MaxItems and AllowDuplicates are not consulted here.
        /// </summary>
        public string[] ToStringArray(string data)
        {
            var split = SplitValues(data);

            if (this.IgnoreSeparatorWhitespace)
            {
                for (int i = 0; i < split.Length; i++)
                {
                    split[i] = split[i].Trim();
                }
            }

            return split;
        }

        private string[] SplitValues(string data)
        {
            // Null or empty input gives an empty array; Regex.Split on "" would otherwise return
            // one empty entry.
            if (string.IsNullOrEmpty(data))
            {
                return new string[] { };
            }

            string expression = "";

            // Split the chars of the separator into a RegEx list
            string textToSplit = this.Separator;
            // Each separator character gets a backslash in front of it, and the whole separator is
            // matched as one sequence, so ";" becomes the pattern "\;" and "::" becomes "\:\:".
            for (int i = 0; i < textToSplit.Length; i++)
            {
                expression = expression + "\\" + textToSplit[i];
            }

            Regex delimiter = new Regex(expression);

            return delimiter.Split(data);
        }
    }

    public class NumericRangeType
    {
        public enum RangeValueType
        {
            Int32, Int64, Double
        }

        /// <summary>
        /// Every constructor runs this one first, so Increment is 1 unless a later constructor
        /// overwrites it; ValueType starts as Int32, the enum's first member.
        /// </summary>
        public NumericRangeType()
        {
            this.Increment = 1d;
        }

        public NumericRangeType(double minValue, double maxValue)
            : this()
        {
            this.MinValue = minValue;
            this.MaxValue = maxValue;
        }

        /// <summary>
        /// Chains through the two-argument constructor (and so the parameterless one) before
        /// setting the increment, so the explicit value wins.
        /// </summary>
        public NumericRangeType(double minValue, double maxValue, double increment)
            : this(minValue, maxValue)
        {
            this.Increment = increment;
        }

        private RangeValueType _valueType;
        public RangeValueType ValueType
        {
            get { return _valueType; }
            set { _valueType = value; }
        }

        private double _minValue;
        public double MinValue
        {
            get { return _minValue; }
            set { _minValue = value; }
        }

        private double _maxValue;
        public double MaxValue
        {
            get { return _maxValue; }
            set { _maxValue = value; }
        }

        private double _increment;
        public double Increment
        {
            get { return _increment; }
            set { _increment = value; }
        }
    }

    public class PortRange : NumericRangeType
    {
        /// <summary>
        /// Gives a 0 to 65535 range with the default increment of 1.
        /// </summary>
        public PortRange()
            : base(0, 65535)
        {
        }
    }

}
