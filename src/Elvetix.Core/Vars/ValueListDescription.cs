/*
 * A serializable description of a value list: optional ID, name and description, the type of its
 * values, the list type and whether duplicates are allowed. The string setters parse text into the
 * two enums through EnumEx.TryParse, which ignores case and also accepts a numeric string equal to
 * a defined value.
 */
using System;
using System.Runtime.Serialization;
using System.Xml.Serialization;

namespace Elvetix.Core.Vars
{
    [DataContract]
    public class ValueListDescription
    {
        /// <summary>
        /// New instances describe a static list of strings without duplicates.
        /// </summary>
        public ValueListDescription()
        {
            ValueType = ElvetixVarValueType.String;
            ListType = ElvetixVarValueListType.Static;
            AllowDuplicates = false;
        }

        [DataMember]
        public int? ID { get; set; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public ElvetixVarValueType ValueType { get; set; }

        [DataMember]
        public ElvetixVarValueListType ListType { get; set; }

        [DataMember]
        public bool AllowDuplicates { get; set; }
        
        /// <summary>
        /// On failure ValueType is left unchanged and false is returned; SetListType behaves the
        /// same for ListType.
        /// </summary>
        public bool SetValueType(string valueType)
        {
            ElvetixVarValueType aVarValueType;
            if (TryConvertValueType(valueType, out aVarValueType))
            {
                this.ValueType = aVarValueType;
                return true;
            }

            return false;

        }

        public bool SetListType(string listType)
        {
            ElvetixVarValueListType aListType;
            if (TryConvertListType(listType, out aListType))
            {
                this.ListType = aListType;
                return true;
            }

            return false;
        }

        /// <summary>
        /// On failure, including null input, the out value is ElvetixVarValueType.Default rather
        /// than the enum's zero value; TryConvertListType does the same with
        /// ElvetixVarValueListType.Default.
        /// </summary>
        public static bool TryConvertValueType(string valueType, out ElvetixVarValueType value)
        {
            value = ElvetixVarValueType.Default;
            ElvetixVarValueType aValue;

            if (Elvetix.Core.Utilities.EnumEx.TryParse<ElvetixVarValueType>(valueType, true, out aValue))
            {
                value = aValue;
                return true;
            }

            return false;
        }

        public static bool TryConvertListType(string listType, out ElvetixVarValueListType value)
        {
            value = ElvetixVarValueListType.Default;
            ElvetixVarValueListType aValue;

            if (Elvetix.Core.Utilities.EnumEx.TryParse<ElvetixVarValueListType>(listType, true, out aValue))
            {
                value = aValue;
                return true;
            }

            return false;
        }

    }
}
