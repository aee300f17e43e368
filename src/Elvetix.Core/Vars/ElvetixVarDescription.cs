/*
 * Describes one numbered variable (its kind, id, name, enabled and required flags, value type and
 * optional value list) and turns text into it. TryParseVar recognises names such as ItemVar7 or
 * HVar3, TryParseVarId pulls the trailing number off any name, and ConvertValue turns a string
 * into a value of the description's ValueType. The DataMember names on the backing fields fix the
 * serialized member names, so renaming the fields leaves the contract unchanged.
 */
namespace Elvetix.Core.Vars
{
    using System;
    using System.Runtime.Serialization;
	using System.Text.RegularExpressions;
	using Elvetix.Core.Utilities;

    [DataContract]
    public class ElvetixVarDescription
    {
        /// <summary>
        /// Each pattern matches the whole name, ignoring case, and captures the trailing number.
        /// HistoryVar and HVar are two spellings of one kind, so "hvar12" and "HistoryVar12" both
        /// yield HistoryVar with id 12.
        /// </summary>
        static Regex RX_HVAR1 = new Regex(@"^HistoryVar(?<num>\d+)$", RegexOptions.IgnoreCase);
        static Regex RX_HVAR2 = new Regex(@"^HVar(?<num>\d+)$", RegexOptions.IgnoreCase);
        static Regex RX_RECIPVAR = new Regex(@"^RecipVar(?<num>\d+)$", RegexOptions.IgnoreCase);
        static Regex RX_ITEMVAR = new Regex(@"^ItemVar(?<num>\d+)$", RegexOptions.IgnoreCase);

        [DataMember(Name = "Id")]
        internal int _id;
        [DataMember(Name = "Name")]
        internal string _name;
        [DataMember(Name = "Description")]
        internal string _description;
        [DataMember(Name = "Enabled")]
        internal bool _bEnabled;
        [DataMember(Name = "Required")]
        internal bool _bRequired;
        [DataMember(Name = "VarType")]
        internal ElvetixVarType _varType;
        [DataMember(Name = "ValueType")]
        internal ElvetixVarValueType _valueType;
        [DataMember(Name = "ValueListId")]
        internal int? _valueListId;
        [DataMember(Name = "GroupName")]
        internal string _groupName;

        /// <summary>
        /// Value type defaults to String, so a description whose type was never set, or failed to
        /// parse, converts values as plain text. Every other constructor chains here.
        /// </summary>
        public ElvetixVarDescription()
        {
            _valueType = ElvetixVarValueType.String;
        }

        /// <summary>
        /// Chains down with id 0 and enabled true.
        /// </summary>
        public ElvetixVarDescription(ElvetixVarType varType, string name) : this(varType, 0, name)
        {
        }

        public ElvetixVarDescription(ElvetixVarType varType, int id, string name) : this(varType, id, name, true)
        {
        }

        public ElvetixVarDescription(ElvetixVarType varType, int id, string name, bool bEnabled) : this()
        {
            _id = id;
            _name = name;
            _bEnabled = bEnabled;
            _varType = varType;
        }

        /// <summary>
        /// Id
        /// </summary>
        public int Id
        {
            get { return _id; }
            set { _id = value; }
        }

        public string Name
        {
            get { return _name; }
            set { _name = value; }

        }

        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }


        public bool Enabled
        {
            get { return _bEnabled; }
            set { _bEnabled = value; }
        }

        public bool Required
        {
            get { return _bRequired; }
            set { _bRequired = value; }
        }

        public ElvetixVarType VarType
        {
            get { return _varType; }
            set { _varType = value; }
        }

        public ElvetixVarValueType ValueType
        {
            get { return _valueType; }
            set { _valueType = value; }
        }

        public int? ValueListId
        {
            get { return _valueListId; }
            set { _valueListId = value; }
        }

        public string GroupName
        {
            get { return _groupName; }
            set { _groupName = value; }
        }

        /// <summary>
        /// Built from the enum name and the id. For example, ItemVar with id 3 gives "ItemVar3",
        /// which TryParseVar accepts back.
        /// </summary>
        public string VarName
        {
            get
            {
                return VarType.ToString() + Id.ToString();
            }
        }

        /// <summary>
        /// Matches the enum name ignoring case. On failure it returns false and leaves ValueType
        /// unchanged.
        /// </summary>
        public bool SetValueType(string valueType)
        {
            ElvetixVarValueType t;
            
            if (EnumEx.TryParse<ElvetixVarValueType>(valueType, true, out t))
            {
                ValueType = t;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Checks if the supplied variable name is a valid variable name and if so sets an ElvetixVarDescription object that represents it.
        /// </summary>
        /// <param name="varName">The name of the variable to check if valid.</param>
        /// <param name="description">The ElvetixVarDescription object that will represent the name of the variable.</param>
        /// <returns>True if the varName is a valid variable name, false if not.</returns>
        public static bool TryParseVar(string varName, out ElvetixVarDescription description)
        {
            description = null;

            if (string.IsNullOrEmpty(varName))
                return false;

            Match m = null;
            ElvetixVarDescription desc = new ElvetixVarDescription();

            // ItemVar is tried first, then the two HistoryVar spellings, then RecipVar. The
            // patterns are anchored and their prefixes differ, so at most one can match. The
            // returned description carries only type and id, with no name, enabled false and value
            // type String.
            m = RX_ITEMVAR.Match(varName);
            if (m.Success)
            {
                // The captured digits go through Convert.ToInt32, so a number too large for int
                // throws OverflowException instead of returning false.
                int i = Convert.ToInt32(m.Groups["num"].Value);
                desc.VarType = ElvetixVarType.ItemVar;
                desc.Id = i;
                description = desc;
                return true;
            }
            else
            {
                m = RX_HVAR1.Match(varName);
                if (m.Success)
                {
                    int i = Convert.ToInt32(m.Groups["num"].Value);
                    desc.VarType = ElvetixVarType.HistoryVar;
                    desc.Id = i;
                    description = desc;
                    return true;
                }

                m = RX_HVAR2.Match(varName);
                if (m.Success)
                {
                    int i = Convert.ToInt32(m.Groups["num"].Value);
                    desc.VarType = ElvetixVarType.HistoryVar;
                    desc.Id = i;
                    description = desc;
                    return true;
                }

                m = RX_RECIPVAR.Match(varName);
                if (m.Success)
                {
                    int i = Convert.ToInt32(m.Groups["num"].Value);
                    desc.VarType = ElvetixVarType.RecipVar;
                    desc.Id = i;
                    description = desc;
                    return true;
                }
            }

            return false;
        }

        public static bool TryParseVarId(string varName, out int id)
        {
            id = 0;
            if (string.IsNullOrEmpty(varName))
                return false;

            // A name that does not end in a digit is rejected up front, so the scan below always
            // finds at least one digit.
            if (!char.IsNumber(varName[varName.Length - 1]))
                return false;

            // Walks back from the end to the last non-digit. "Abc42" stops at 'c', giving start 3
            // and id 42, while an all-digit name leaves start at 0 and parses whole.
            int start = 0;
            for (int i = varName.Length - 1; i >= 0; i--)
            {
                if (!char.IsNumber(varName[i]))
                {
                    start = i + 1;
                    break;
                }
            }

            // A digit run too long for int makes Convert.ToInt32 throw OverflowException instead
            // of returning false.
            id = Convert.ToInt32(varName.Substring(start));

            return true;
        }

        /// <summary>
        /// Converts the supplied string to a value of this variable's value type.
        /// </summary>
        /// <param name="value">String representation of a value.</param>
        /// <returns>The converted value of the supplied string.</returns>
        public object ConvertValue(string value)
        {
            object convertedValue = null;

            // Null or empty input yields null for every value type, before the type is checked, so
            // even an unsupported type does not throw here.
            if (string.IsNullOrEmpty(value))
            {
                convertedValue = null;
                return convertedValue;
            }

			DateTime d;

			switch (ValueType)
            {
                // Recipient values are kept as the raw string, like String.
                case ElvetixVarValueType.String:
				case ElvetixVarValueType.Recipient:
					convertedValue = value;
                    break;

                case ElvetixVarValueType.Boolean:
					convertedValue = Convert2.ToBoolean(value);
                    break;

                case ElvetixVarValueType.Int32:
					// int.Parse uses the current culture and throws on non-numeric or out-of-range
					// text. TryConvertValue turns such failures into false.
					convertedValue = int.Parse(value);
                    break;

				case ElvetixVarValueType.DateTime:
                case ElvetixVarValueType.Date:
                case ElvetixVarValueType.Time:
                    // All three date kinds share one parse. Date then drops the time part, leaving
                    // midnight of the same day, and Time keeps only the time of day as a TimeSpan,
                    // so the returned object's type differs by case.
                    d = DateTime.Parse(value);
                    switch (ValueType)
                    {
                        case ElvetixVarValueType.DateTime:
                            convertedValue = d;
                            break;

                        case ElvetixVarValueType.Date:
                            convertedValue = d.Date;
                            break;

                        case ElvetixVarValueType.Time:
                            convertedValue = d.TimeOfDay;
                            break;
                    }
                    break;

				default:
					// Any other value type throws NotSupportedException, which TryConvertValue
					// also reports as false.
					throw new NotSupportedException("Elvetix Var Valuetype not supported: " + ValueType.ToString());
			}

			return convertedValue;
		}

        /// <summary>
        /// Converts the value to the correct type.
        /// </summary>
        public bool TryConvertValue(string value, out object convertedValue)
        {
            // convertedValue stays null whenever false is returned. A result of true with null
            // means the input was null or empty.
            convertedValue = null;
            try
            {
                convertedValue = ConvertValue(value);
            } 
            catch (Exception)
            {
                return false;
            }
            
            return true;
        }
    }
}
