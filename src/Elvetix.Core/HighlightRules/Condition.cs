using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Represents a collection of minimal data necessary to evaluate an input
    /// record against a column/value comparison.
    /// </summary>
    public class Condition : ICloneable
    {
        /// <summary>
        /// _fields and _bValueContainsFieldReferences are caches derived from Value. The Value
        /// setter clears both, and the getters rebuild them on first use.
        /// </summary>
        private string _value;
        private string[] _fields;
        private bool? _bValueContainsFieldReferences;

        /// <summary>
        /// New conditions compare strings with CurrentCulture. After ResetStringComparisonType the
        /// type is null, and IsMatch then falls back to CurrentCultureIgnoreCase instead.
        /// </summary>
        public Condition()
        {
            Field = null;
            ValueType = HighlightValueType.String;
            StringComparisonType = StringComparison.CurrentCulture;
        }

        /// <summary>
        /// The copy rebuilds its caches on demand, because assigning Value clears them.
        /// </summary>
        public Condition(Condition condition)
        {
            ComparisonOperator = condition.ComparisonOperator;
            StringComparisonType = condition.StringComparisonType;
            Field = condition.Field;
            Value = condition.Value;
            ValueType = condition.ValueType;
        }

        /// <summary>
        /// Gets or sets the field name to use for comparing using the <c>ComparisonOperator</c>.
        /// </summary>
        public string Field { get; set; }

        /// <summary>
        /// Resets the value for the <c>Field</c> property.
        /// </summary>
        public void ResetField()
        {
            Field = null;
        }

        /// <summary>
        /// Gets or sets the value type for comparing using the <c>ComparisonOperator</c>.
        /// </summary>
        public HighlightValueType ValueType { get; set; }

        /// <summary>
        /// Resets the value for the <c>ValueType</c> property.
        /// </summary>
        public void ResetValueType()
        {
            ValueType = HighlightValueType.String;
        }

        /// <summary>
        /// Gets or sets the comparison operator to use for comparing 
        /// values specified in the collection.
        /// </summary>
        public ConditionComparisonOperator ComparisonOperator { get; set; }

        /// <summary>
        /// Resets the value for the <c>ComparisonOperator</c> property.
        /// </summary>
        public void ResetComparisonOperator()
        {
            ComparisonOperator = ConditionComparisonOperator.None;
        }

        /// <summary>
        /// Gets or sets the type of string comparison to use when doing string comparisons.
        /// </summary>
        public StringComparison? StringComparisonType { get; set; }

        /// <summary>
        /// Resets the value for the <c>StringComparisonType</c> property.
        /// </summary>
        public void ResetStringComparisonType()
        {
            StringComparisonType = null;
        }

        /// <summary>
        /// Gets or sets the value to compare against using the <c>ComparisonOperator</c>.
        /// </summary>
        public string Value
        {
            get { return _value; }
            set
            {
                _value = value;
                // Clearing here keeps GetFields and ValueReferencesField in step with the new
                // value.
                _bValueContainsFieldReferences = null;
                _fields = null;
            }
        }

        /// <summary>
        /// Resets the value for the <c>Value</c> property.
        /// </summary>
        public void ResetValue()
        {
            Value = null;
        }

        /// <summary>
        /// Resets all the the values for this instance.
        /// </summary>
        public void Reset()
        {
            ResetField();
            ResetValueType();
            ResetComparisonOperator();
            ResetStringComparisonType();
            ResetValue();
        }

        /// <summary>
        /// Gets all of the referenced fields in this condition.
        /// </summary>
        public string[] GetFields()
        {
            // Field and Value must both be non-null here: Dictionary.Add throws on a null key, and
            // Regex.Matches throws on a null input. The result starts with Field and then lists
            // each ${name} referenced in Value.
            if (_fields == null)
            {
                Dictionary<string, string> fields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                fields.Add(Field, null);
                List<string> processedFields = new List<string>();
                processedFields.Add(Field);
                // The lazy .+? stops at the first closing brace, so "${a}${b}" yields "a" and "b"
                // rather than "a}${b". "${}" is not a reference, because .+ needs at least one
                // character.
                string fieldRegex = @"\$\{(?<fieldName>.+?)\}";
                foreach (Match match in Regex.Matches(Value, fieldRegex))
                {
                    Group fieldGroup = match.Groups["fieldName"];
                    // Names differing only in case count as one; the first spelling seen is kept.
                    if (fieldGroup.Success && fields.ContainsKey(fieldGroup.Value) == false)
                    {
                        fields.Add(fieldGroup.Value, null);
                    }
                }
                foreach (KeyValuePair<string, string> p in fields)
                {
                    processedFields.Add(p.Key);
                }
                _fields = processedFields.ToArray();
            }
            return _fields;
        }

        /// <summary>
        /// Gets whether the condition <c>Value</c> property value contains field references.
        /// </summary>
        public bool ValueReferencesField
        {
            get
            {
                // Computed once per Value and cached until Value is set again. A null Value throws
                // here.
                if (_bValueContainsFieldReferences.HasValue == false)
                {
                    string fieldRegex = @"\$\{.+?\}";
                    _bValueContainsFieldReferences = Regex.IsMatch(Value, fieldRegex);
                }
                return _bValueContainsFieldReferences.Value;
            }
        }

        /// <summary>
        /// Evaluates the specified string input using the defined value of this instance of name/value 
        /// conditions.
        /// </summary>
        /// <param name="input">The input to evaluate the condition against.</param>
        /// <returns>The result of the evaluation.  False will be returned if any condition 
        /// specified in the collection fails evaluation, otherwise true is returned if all conditions evaluate to true.</returns>
        public bool IsMatch(Dictionary<string, string> input)
        {
            // Field must be non-null, since ContainsKey throws on a null key. A field absent from
            // the input never matches, not even for IsEmpty.
            if (input.ContainsKey(Field) == false)
            {
                return false;
            }

            string fieldValue = input[Field];
            // For a null or empty record value only IsEmpty matches. For a non-empty one,
            // NotIsEmpty matches at once without looking at Value.
            if (string.IsNullOrEmpty(fieldValue))
            {
                /* if the value is empty, then match based on operator , this will make highights able to match non-existing/empty values */
                if (this.ComparisonOperator == ConditionComparisonOperator.IsEmpty)
                {
                    return true;
                }
                else
                {
                    /* handle all the other rules that require a value as non-match */
                    return false;
                }
            }
            else
            {
                /* if there is a non-empty value then handle the negative QoL rule so that it can compare against an non-existing value */
                if (this.ComparisonOperator == ConditionComparisonOperator.NotIsEmpty)
                {
                    return true;
                }
            }

            // Each ${key} in Value is replaced by that input value. String.Replace is ordinal, so
            // the key's case must match exactly, and a null input value removes the reference. For
            // example, Value "${Max}" with Max = "10" becomes "10". References to keys not in the
            // input stay as literal text.
            string conditionValue = Value;
            if (this.ValueReferencesField)
            {
                foreach (KeyValuePair<string, string> p in input)
                {
                    conditionValue = conditionValue.Replace("${" + p.Key + "}", p.Value);
                }
            }

            switch (ValueType)
            {
                // perform comparison with int
                case HighlightValueType.Int32:
                    {
                        // Both sides must parse as Int32 using the current culture, or the result
                        // is false. Operators other than the six below also give false, so
                        // StartsWith, Contains or Like never match an Int32 condition.
                        int i;
                        int j = 0;
                        if (int.TryParse(conditionValue, out j) == false)
                        {
                            return false;
                        }
                        if (int.TryParse(fieldValue, out i))
                        {
                            switch (ComparisonOperator)
                            {
                                case ConditionComparisonOperator.GreaterThan: return i > j;
                                case ConditionComparisonOperator.GreatherThanOrEquals: return i >= j;
                                case ConditionComparisonOperator.LessThan: return i < j;
                                case ConditionComparisonOperator.LessThanOrEquals: return i <= j;
                                case ConditionComparisonOperator.Equals: return i == j;
                                case ConditionComparisonOperator.NotEquals: return !(i == j);
                            }
                        }
                        return false;
                    }
                
                // Perform comparison with string
                case HighlightValueType.String:
                    {
                        // With no StringComparisonType set, comparison is case-insensitive under
                        // the current culture.
                        StringComparison sc = StringComparison.CurrentCultureIgnoreCase;
                        if (StringComparisonType.HasValue)
                        {
                            sc = StringComparisonType.Value;
                        }
                        switch (ComparisonOperator)
                        {
                            case ConditionComparisonOperator.Equals: return string.Equals(fieldValue, conditionValue, sc);
                            case ConditionComparisonOperator.NotEquals: return !string.Equals(fieldValue, conditionValue, sc);
                            case ConditionComparisonOperator.StartsWith: return fieldValue.StartsWith(conditionValue, sc);
                            case ConditionComparisonOperator.NotStartsWith: return !fieldValue.StartsWith(conditionValue, sc);
                            case ConditionComparisonOperator.Contains: return fieldValue.IndexOf(conditionValue, sc) >= 0;
                            case ConditionComparisonOperator.NotContains: return fieldValue.IndexOf(conditionValue, sc) < 0;
                            case ConditionComparisonOperator.EndsWith: return fieldValue.EndsWith(conditionValue, sc);
                            case ConditionComparisonOperator.NotEndsWith: return !fieldValue.EndsWith(conditionValue, sc);
                            case ConditionComparisonOperator.Like: return RegexLike(fieldValue, conditionValue);
                            case ConditionComparisonOperator.NotLike: return !RegexLike(fieldValue, conditionValue);
                            // Ordering on strings is lexical, not numeric: "10" sorts before "9".
                            case ConditionComparisonOperator.GreaterThan: return string.Compare(fieldValue, conditionValue, sc) > 0;
                            case ConditionComparisonOperator.GreatherThanOrEquals: return string.Compare(fieldValue, conditionValue, sc) >= 0;
                            case ConditionComparisonOperator.LessThan: return string.Compare(fieldValue, conditionValue, sc) < 0;
                            case ConditionComparisonOperator.LessThanOrEquals: return string.Compare(fieldValue, conditionValue, sc) <= 0;
                        }
                    }
                    // Value types other than Int32 and String reach this point and never match.
                    break;
            }
            return false;
        }

        /// <summary>
        /// Turns a wildcard pattern into a regex. Only "." is escaped and "*" becomes ".*"; other
        /// regex characters pass through as they are. The result is not anchored, so "*.log"
        /// becomes ".*\.log" and also matches "a.log.bak".
        /// </summary>
        private bool RegexLike(string input, string pattern)
        {
            string strRegex = pattern;
            strRegex = strRegex.Replace(".", @"\.");
            strRegex = strRegex.Replace("*", ".*");
            RegexOptions rxOptions = RegexOptions.None;
            if (StringComparisonType.HasValue)
            {
                switch (StringComparisonType.Value)
                {
                    // Only the ignore-case comparisons map to RegexOptions.IgnoreCase. Every other
                    // choice, such as CurrentCulture, gives a case-sensitive match.
                    case StringComparison.CurrentCultureIgnoreCase:
                    case StringComparison.InvariantCultureIgnoreCase:
                    case StringComparison.OrdinalIgnoreCase:
                        rxOptions = rxOptions | RegexOptions.IgnoreCase;
                        break;
                }
            }

            return Regex.IsMatch(input, strRegex, rxOptions);
        }

        /// <summary>
        /// Gets a string representation of this condition.
        /// </summary>
        /// <returns>A string representation of this condition.</returns>
        public override string ToString()
        {
            // Produces text such as 'Name' Contains 'abc' or 'Size' > 10. Int32 values are
            // unquoted, and IsEmpty and NotIsEmpty end after the operator with a trailing space.
            string ruleDescription = "";

            // append the field name
            ruleDescription += "'" + Field + "'";
            ruleDescription += " ";

            // append the operator
            switch (ComparisonOperator)
            {
                case ConditionComparisonOperator.Equals: ruleDescription += "="; break;
                case ConditionComparisonOperator.NotEquals: ruleDescription += "!="; break;
                case ConditionComparisonOperator.GreaterThan: ruleDescription += ">"; break;
                case ConditionComparisonOperator.GreatherThanOrEquals: ruleDescription += ">="; break;
                case ConditionComparisonOperator.LessThan: ruleDescription += "<"; break;
                case ConditionComparisonOperator.LessThanOrEquals: ruleDescription += "<="; break;
                case ConditionComparisonOperator.Contains: ruleDescription += "Contains"; break;
                case ConditionComparisonOperator.StartsWith: ruleDescription += "Starts With"; break;
                case ConditionComparisonOperator.NotStartsWith: ruleDescription += "Not Starts With"; break;
                case ConditionComparisonOperator.EndsWith: ruleDescription += "Ends With"; break;
                case ConditionComparisonOperator.NotEndsWith: ruleDescription += "Not Ends With"; break;
                case ConditionComparisonOperator.IsEmpty: ruleDescription += "Is Empty"; break;
                case ConditionComparisonOperator.NotIsEmpty: ruleDescription += "Not Is Empty"; break;
                case ConditionComparisonOperator.Like: ruleDescription += "Like"; break;
                case ConditionComparisonOperator.NotLike: ruleDescription += "Not Like"; break;
                // Operators without a label here, such as NotContains, show their enum name.
                default: ruleDescription += this.ComparisonOperator.ToString(); break;
            }
            ruleDescription += " ";

            // append the value
            if (
                ComparisonOperator != ConditionComparisonOperator.IsEmpty &&
                ComparisonOperator != ConditionComparisonOperator.NotIsEmpty)
            {
                if (ValueType == HighlightValueType.String)
                {
                    ruleDescription += "'";
                }
                ruleDescription += this.Value;
                if (ValueType == HighlightValueType.String)
                {
                    ruleDescription += "'";
                }
            }

            return ruleDescription;
        }
        public object Clone()
        {
            return new Condition(this);
        }
    }
}
