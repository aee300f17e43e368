/*
 * A value to search for paired with how to compare it. The one-argument constructor defaults the
 * comparison to Equals.
 */
using System;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    public class SearchValue
    {
        public SearchValue()
        { }

        /// <summary>
        /// Chains to the two-argument constructor, so SearchValue("abc") compares with Equals.
        /// </summary>
        public SearchValue(string value)
            : this(value, SearchComparisonType.Equals)
        { }

        public SearchValue(string value, SearchComparisonType comparisonType)
        {
            Value = value;
            ComparisonType = comparisonType;
        }

        /// <summary>
        /// Declared as object, although both constructors only ever store a string.
        /// </summary>
        [DataMember]
        public object Value
        {
            get;
            set;
        }

        [DataMember]
        public SearchComparisonType ComparisonType
        {
            get;
            set;
        }
    }
}
