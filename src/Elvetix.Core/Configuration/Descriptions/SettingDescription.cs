/*
 * Describes one configuration setting and converts its values between stored strings and typed
 * objects. The ValueType setter fixes Nullable, and Nullable in turn decides how ConvertValue and
 * SerializeValue treat null and empty input. List settings take their separator and element type
 * from TypeInfo.ListType. ConvertValue parses a stored string into an int, bool, string or array,
 * and SerializeValue turns a typed value back into a string. ConvertToSettingValue is a looser
 * parse that GetDefaultValue uses.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Elvetix.Core.Utilities;
using System.Data;

namespace Elvetix.Core.Configuration.Descriptions
{
	/// <summary>
	/// Summary description for SettingDescription.
	/// </summary>
	public class SettingDescription
	{
		/// <summary>
		/// Hidden and IsObsolete start false and VarID starts unset. Nullable keeps its false field
		/// default until ValueType is assigned.
		/// </summary>
		public SettingDescription()
		{
			this.IsObsolete = false;
			this.VarID = null;
			this.Hidden = false;
		}
		#region Properties...

		private string _key;
		public string Key
		{
			get { return _key; }
			internal set { _key = value; }
		}
		private int? _id = null;
		public int? ID
		{
			get { return _id; }
			internal set { _id = value; }
		}
        public bool Hidden { get; internal set; }
		private int? _varId = null;
		public int? VarID
		{
			get { return _varId; }
			set { _varId = value; }
		}

		private SettingValueType _valueType;
		/// <summary>
		/// Assigning a type also resets Nullable, so assign ValueType before setting Nullable, or
		/// the explicit value is overwritten. Int32 and Boolean become non-nullable. String, List,
		/// Object, Recipient and every other type, HighlightRules included, become nullable.
		/// </summary>
		public SettingValueType ValueType
		{
			get { return _valueType; }
			internal set
			{
				_valueType = value;
				switch (value)
				{
					case SettingValueType.Int32:
                    case SettingValueType.Boolean:
                        Nullable = false;
                        break;

                    case SettingValueType.String:
                    case SettingValueType.List:
                    case SettingValueType.Object:
                    case SettingValueType.Recipient: // not a numeric type, but supports nulls
                    default:
                        Nullable = true;
                        break;
				}
			}
		}

        private bool _nullable = false;
        public bool Nullable
		{
            get { return _nullable; }
            set { _nullable = value; }
		}


		private string _friendlyName;
		public string FriendlyName
		{
			get { return _friendlyName; }
			internal set { _friendlyName = value; }
		}

		private bool _bIsObsolete = false;
		public bool IsObsolete
		{
			get { return _bIsObsolete; }
			internal set { _bIsObsolete = value; }
		}

		private object _defaultValue = null;
		public object DefaultValue
		{
			get { return _defaultValue; }
			internal set { _defaultValue = value; }
		}
		/// <summary>
		/// DefaultValue goes through Convert.ToString first, so a null default reaches
		/// ConvertToSettingValue as an empty string. That gives null for Int32, Recipient and
		/// Boolean settings and passes through for String and List settings. A default of "15" on
		/// an Int32 setting yields the int 15.
		/// </summary>
		public object GetDefaultValue()
		{
			return ConvertToSettingValue(this, Convert.ToString(this.DefaultValue));
		}

		private string _groupName;
		public string GroupName
		{
			get { return _groupName; }
			internal set { _groupName = value; }
		}

		private string _description;
		public string Description
		{
			get { return _description; }
			internal set { _description = value; }
		}

        private ValueList _valueList;
        public ValueList PreDefinedValueList
        {
            get { return this._valueList; }
            internal set { this._valueList = value; }
        }

        private TypeInfo _typeInfo;
        public TypeInfo TypeInfo
        {
            get { return _typeInfo; }
            internal set { _typeInfo = value; }
        }


        /// <summary>
        /// For settings that store nullable types, maps to a formatted setting value base on a macro (such as a Pop-up editor's NullValueDisplayText attribute).
        /// </summary>
        public string NullValueDisplayText { get;internal set; }
        /// <summary>
        /// True only when the text is neither null nor empty.
        /// </summary>
        public bool HasNullValueDisplayText { get { return !string.IsNullOrEmpty(this.NullValueDisplayText); } }

        private string[] _supportedClients;
        public string[] SupportedClients
        {
            get { return _supportedClients; }
            set { _supportedClients = value; }
        }
        #endregion Properties...

        #region Public Static Methods...
        public object ConvertValue(string value)
        {
            return ConvertValue(this, value);
        }
        /// <summary>
        /// Returns false instead of throwing when ConvertValue fails. A successful conversion can
        /// still produce null, so test the return value rather than convertedValue.
        /// </summary>
        public bool TryConvertValue(string value, out object convertedValue)
        {
            return TryConvertValue(this, value, out convertedValue);
        }

        /// <summary>
        /// Matching trims both sides and ignores case, so " Web " matches "web". A null
        /// SupportedClients or an empty client name never matches.
        /// </summary>
        public bool SupportsClient(string client)
        {
            if (this.SupportedClients == null) { return false; }
            if (string.IsNullOrEmpty(client)) { return false; }

            foreach (string cl in this.SupportedClients)
            {
                if (string.Equals(cl.Trim(), client.Trim(), StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Every type other than Int32 and Boolean maps to string. Int32 and Boolean map to their
        /// nullable forms only when Nullable is set.
        /// </summary>
        public Type GetEquivalentClrType()
        {

            switch (this.ValueType)
            {
                case SettingValueType.List:
                case SettingValueType.Object:
                case SettingValueType.HighlightRules:
                case SettingValueType.Recipient:

                    return typeof(string);

                case SettingValueType.Int32:

                    if (this.Nullable) { return typeof(Nullable<int>); }
                    else { return typeof(Int32); }
                
                case SettingValueType.Boolean:

                    if (this.Nullable) { return typeof(Nullable<bool>); }
                    else { return typeof(bool); }
                
                case SettingValueType.String:
                default:
                    return typeof(string);
            }
        }


        /// <summary>
        /// Unlike ConvertValue, this returns null for an empty Int32, Recipient or Boolean value
        /// whether or not the setting is nullable, and Boolean otherwise uses Convert.ToBoolean,
        /// which accepts only "True" or "False".
        /// </summary>
        public static object ConvertToSettingValue(SettingDescription setting, string value)
        {
            switch (setting.ValueType)
            {
                case SettingValueType.Int32:
                case SettingValueType.Recipient:
                    if (string.IsNullOrEmpty(value)) { return null; }
                    return Convert.ToInt32(value);

                case SettingValueType.String:
                case SettingValueType.List:
                    return value;

                case SettingValueType.Boolean:
                    if (string.IsNullOrEmpty(value)) { return null; }
                    return Convert.ToBoolean(value);

                default:
                    break;
            }
            return value;
        }

        public static bool TryConvertValue(SettingDescription setting, string value, out object convertedValue)
        {
            // The out value has to be assigned before the try, and it stays null when ConvertValue
            // throws.
            convertedValue = null;
            try
            {
                convertedValue = SettingDescription.ConvertValue(setting, value);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Produces the stored string form of a typed value. For a nullable setting, null, DBNull
        /// and an empty string all serialize to null. A non-nullable Int32 or Boolean given null
        /// goes through Convert and becomes "0" or "False".
        /// </summary>
        public string SerializeValue(object value)
        {
            // If we are dealing with a nullable type (we don't have to), and the value just passed in is Null, return it.  Everyone's happy
            if (this.Nullable)
            {
                if (value == null || Convert.IsDBNull(value) || (value is string && (string)value == String.Empty))
                {
                    return null;
                }
            }

            switch (this.ValueType)
            {
                case SettingValueType.Boolean:
                    {
                        // bool.ToString gives "True" or "False".
                        return Convert.ToBoolean(value).ToString();
                    }

                case SettingValueType.Int32:
                    {
                        return Convert.ToInt32(value).ToString();
                    }

                case SettingValueType.List:
                    {
                        // A null separator means the list is stored as JSON, the same form that
                        // the JSON branch of ConvertValue reads.
                        if (this.TypeInfo.ListType.Separator == null)
                        {
                            return Newtonsoft.Json.JsonConvert.SerializeObject(value);
                        }
                        else
                        {
                            if (value is System.Collections.IEnumerable)
                            {
                                System.Collections.IEnumerable collVal = (System.Collections.IEnumerable)value;
                                string joinedValues = null;
                                foreach (var cv in collVal)
                                {
                                    // Each element is followed by the separator, and the trailing
                                    // one is cut below. For example, elements 1, 2, 3 with ","
                                    // build "1,2,3," and become "1,2,3". An empty collection
                                    // leaves joinedValues null, so null is returned.
                                    joinedValues += (Convert.ToString(cv) + this.TypeInfo.ListType.Separator);
                                }
                                if (joinedValues != null && joinedValues.Length > 0)
                                {
                                    joinedValues = joinedValues.Substring(0, (joinedValues.Length - this.TypeInfo.ListType.Separator.Length));
                                }
                                return joinedValues;
                            }
                        }
                        // A List value that isn't enumerable breaks out here and is stringified by
                        // Convert.ToString below.
                        break;
                    }
            }
            // default case
            return Convert.ToString(value);  
        }

        /// <summary>
        /// Parses a stored string into the setting's typed value and throws when it can't. Int32
        /// gives an int, Boolean gives the result of Convert2.ToBoolean, and String, Object,
        /// HighlightRules and Recipient give a string. List gives an int[] or a string[]. Any other
        /// ValueType throws NotSupportedException.
        /// </summary>
        public static object ConvertValue(SettingDescription setting, string value)
        {
            // && binds tighter than ||, so this reads as (Nullable and null) or DBNull or empty.
            // As a result, an empty string returns null even for a non-nullable setting, while
            // null goes on to the switch when the setting is non-nullable.
            if (setting.Nullable && value == null || (Convert.IsDBNull(value) || (value != null && value == String.Empty)))
            {
                return null;
            }



			switch (setting.ValueType)
			{
                case SettingValueType.String:
                case SettingValueType.Object:
                case SettingValueType.HighlightRules:
                case SettingValueType.Recipient:
                    // Convert.ToString on a string returns it unchanged, so a null value comes
                    // back as null here.
                    if (Convert.ToString(value) == "") { return null; }
                    return Convert.ToString(value);

				case SettingValueType.Int32:
					// Only null can reach this check, because empty strings returned above. A
					// non-nullable Int32 throws here: a null value for a setting keyed "Timeout"
					// gives "The setting: Timeout does not support being null."
					if (value == null || (value != null && value == String.Empty))
					{
						if (setting.Nullable == false)
						{
							throw new NotSupportedException("The setting: " + setting.Key + " does not support being null.");
						}
						return null;
					}
					return Convert.ToInt32(value);

				case SettingValueType.Boolean:
					// A nullable Boolean never reaches this check with null, because it returned
					// at the top. A non-nullable one throws here, so Convert2.ToBoolean below only
					// ever sees non-empty text.
					if (value == null || (value != null && value == String.Empty))
					{
						if (setting.Nullable == false)
						{
							throw new NotSupportedException("The setting: " + setting.Key + " does not support being null.");
						}
					}
					return Convert2.ToBoolean(Convert.ToString(value));

				case SettingValueType.List:
                    if (setting.TypeInfo.ListType.Separator == null)
                    {
                        // The value must be a JSON array of plain values, since any other shape
                        // fails the JArray or JValue cast. Each element is converted by the list's
                        // element type, so "[1,2]" on an Int32 list gives int[] {1, 2}.
                        Newtonsoft.Json.Linq.JArray jsonArray = (Newtonsoft.Json.Linq.JArray)Newtonsoft.Json.JsonConvert.DeserializeObject(value);
                        List<object> values = new List<object>();
                        foreach (Newtonsoft.Json.Linq.JToken token in jsonArray)
                        {
                            Newtonsoft.Json.Linq.JValue jsonValue = ((Newtonsoft.Json.Linq.JValue)token);
                            switch (setting.TypeInfo.ListType.ValueType)
                            {
                                case SettingValueType.Int32:
                                    values.Add(Convert.ToInt32(jsonValue.Value));
                                    break;

                                case SettingValueType.Boolean:
                                    values.Add(Convert.ToBoolean(jsonValue.Value));
                                    break;

                                default:
                                    values.Add(Convert.ToString(jsonValue.Value));
                                    break;
                            }
                        }

                        // Boolean elements, converted to bool above, come back as "True" or
                        // "False" strings. ConvertToArrayOfType makes string[] for every element
                        // type except Int32.
                        return ConvertToArrayOfType(values, setting.TypeInfo.ListType.ValueType);
                    }
                    else
                    {
                        // Blank entries are dropped unless AllowBlankEntry is set. For example,
                        // "a, b,,c" split on "," gives "a", " b", "c", and with
                        // IgnoreSeparatorWhitespace the string elements are trimmed to "a", "b",
                        // "c".
                        string[] rawValues = value.Split(new string[] { setting.TypeInfo.ListType.Separator },
                            (setting.TypeInfo.ListType.AllowBlankEntry ? StringSplitOptions.None : StringSplitOptions.RemoveEmptyEntries));

                        List<object> values = new List<object>(rawValues.Length);
                        foreach (string v in rawValues)
                        {
                            object vToAdd = null;
                            switch (setting.TypeInfo.ListType.ValueType)
                            {
                                case SettingValueType.Int32:
                                    vToAdd = Convert.ToInt32(v);
                                    break;
                                case SettingValueType.Boolean:
                                    vToAdd = Convert.ToBoolean(v);
                                    break;

                                default:
                                    vToAdd = Convert.ToString(v);

                                    // Trimming applies only to elements kept as strings. Int32 and
                                    // Boolean elements are handed to Convert untrimmed.
                                    if (setting.TypeInfo.ListType.IgnoreSeparatorWhitespace)
                                    {
                                        vToAdd = ((string)vToAdd).Trim();
                                    }
                                    break;
                            }
                            values.Add(vToAdd);
                        }
                        return ConvertToArrayOfType(values, setting.TypeInfo.ListType.ValueType);
                    }
                default:
                    throw new NotSupportedException();
                

            }

		}
        /// <summary>
        /// Returns int[] when the element type is Int32 and string[] for every other element type,
        /// passing each item through Convert again.
        /// </summary>
        private static object ConvertToArrayOfType(List<object> lsValues, SettingValueType valueType)
        {
            switch (valueType)
            {
                case SettingValueType.Int32:
                    {
                        List<int> availableValues = new List<int>();
                        foreach (object value in lsValues)
                        {
                            availableValues.Add(Convert.ToInt32(value));
                        }
                        return availableValues.ToArray();
                    }
                default:
                    {
                        List<string> availableValues = new List<string>();
                        foreach (object value in lsValues)
                        {
                            availableValues.Add(Convert.ToString(value));
                        }
                        return availableValues.ToArray();
                    }
            }
        }

		#endregion Public Static Methods...

		#region Overrides...
		/// <summary>
		/// Returns Key, so a setting prints as its key.
		/// </summary>
		public override string ToString()
		{
			return Key;
		}
		#endregion Overrides...
	}
}
