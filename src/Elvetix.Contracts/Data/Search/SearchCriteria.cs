/*
 * Provides the abstract base for every search criteria type, with the shared name, options, output
 * fields and profile id, plus copy helpers and a test for whether a value holds anything. The
 * KnownType attributes let a data-contract serializer carry the three concrete subclasses wherever
 * SearchCriteria is declared. Subclass copy constructors call CopyArray and CopyDictionary, and
 * both send each element through CopyValue.
 */
using Elvetix.Contracts.Data.Search;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics.Contracts;
using System.Reflection;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    [KnownTypeAttribute(typeof(BasicSearchCriteria))]
    [KnownTypeAttribute(typeof(GeneralSearchCriteria))]
    [KnownTypeAttribute(typeof(AdvancedSearchCriteria))]
    public abstract class SearchCriteria
    {
        public SearchCriteria() { }

        /// <summary>
        /// Copies only the output fields; the subclass constructors copy their own members.
        /// </summary>
        public SearchCriteria(SearchCriteria searchCriteria)
        {
            OutputFields = CopyArray<SearchOutputField>(searchCriteria.OutputFields);
        }

        /// <summary>
        /// Each subclass returns a fixed value, and SearchCriteriaJsonConverter writes that value
        /// as the "$type" tag.
        /// </summary>
        public abstract SearchType Type { get; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public SearchOptions Options { get; set; }

        [DataMember]
        public SearchOutputField[] OutputFields { get; set; }

        [DataMember]
        public int ProfileID { get; set; }
        
        /// <summary>
        /// Returns null for a null array; otherwise builds a new array of the same length with each
        /// element passed through CopyValue.
        /// </summary>
        protected static T[] CopyArray<T>(T[] arrayToCopy)
        {
            if (arrayToCopy == null) return null;

            T[] copiedArray = new T[arrayToCopy.Length];

            for (int i = 0; i < arrayToCopy.Length; i++)
            {
                copiedArray[i] = CopyValue(arrayToCopy[i]);
            }

            return copiedArray;
        }

        /// <summary>
        /// Keys and values are both passed through CopyValue. The new dictionary is presized to the
        /// source count and uses the default comparer.
        /// </summary>
        protected static Dictionary<K, V> CopyDictionary<K, V>(Dictionary<K, V> dictionaryToCopy)
        {
            if (dictionaryToCopy == null) return null;

            Dictionary<K, V> copiedDictionary = new Dictionary<K, V>(dictionaryToCopy.Count);
            foreach (KeyValuePair<K, V> kvp in dictionaryToCopy)
            {
                K copiedKey = CopyValue(kvp.Key);
                V copiedValue = CopyValue(kvp.Value);

                copiedDictionary.Add(copiedKey, copiedValue);
            }

            return copiedDictionary;
        }

        /// <summary>
        /// Picks the first option that applies: a constructor of T that takes a T, then
        /// ICloneable.Clone, then the same reference. The lookup uses the static type T, not the
        /// runtime type of the value, so a subclass instance is copied through T's constructor.
        /// </summary>
        protected static T CopyValue<T>(T value)
        {
            ConstructorInfo cloneConstructor = typeof(T).GetConstructor(new Type[] { typeof(T) });

            T newValue;
            if (cloneConstructor != null)
            {
                newValue = (T)cloneConstructor.Invoke(new object[] { value });
            }
            else if (value is ICloneable)
            {
                newValue = (T)((ICloneable)value).Clone();
            }
            else
            {
                newValue = value; //Just Copy - but it is shared
            }

            return newValue;
        }

        /// <summary>
        /// Returns false for null, DBNull, a string that is empty after trimming, an empty array or
        /// an array in which no element has a value, checked recursively. For example, { " ", null
        /// } gives false and { " ", 0 } gives true.
        /// </summary>
        public static bool HasValue(object value)
        {
            if (value == null || Convert.IsDBNull(value)) return false;
            if (value is String)
            {
                if (string.IsNullOrEmpty(((String)value).Trim())) return false;
            }
            else if (value is Array)
            {
                var arrayValue = (Array)value;
                if (arrayValue.Length <= 0) return false;

                //Determine if a value exists in the array
                for (int i = 0; i < arrayValue.Length; i++)
                {
                    if (HasValue(arrayValue.GetValue(i))) return true;
                }

                return false;
            }
            else if (value is SearchValue)
            {
                //Determine if a Search Value Exists
                SearchValue searchValue = (SearchValue)value;

                switch (searchValue.ComparisonType)
                {
                    // IsNull and NotNull comparisons need no operand, so they count as having a
                    // value even when the value itself is empty.
                    case SearchComparisonType.IsNull:
                    case SearchComparisonType.NotNull:
                        return true;
                    default:
                        break;
                }

                return HasValue(searchValue.Value);
            }

            // Any other non-null object, including numbers and 0, counts as having a value.
            return true;
        }
    }
}
