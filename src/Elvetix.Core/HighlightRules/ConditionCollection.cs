using System;
using System.Collections;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Represents a collection of <c>NameValuePair</c> conditional list items.
    /// </summary>
    public class ConditionCollection : IList<Condition>, ICloneable
    {
        /// <summary>
        /// _conditionFields caches GetFields, and every list change below clears it. Changing a
        /// Condition already in the list does not clear it.
        /// </summary>
        private List<Condition> _lsConditions;
        private string[] _conditionFields;

        public ConditionCollection()
        {
            _lsConditions = new List<Condition>();
        }

        /// <summary>
        /// Each condition is copied, so edits to the new collection's conditions do not reach the
        /// source.
        /// </summary>
        public ConditionCollection(
            ConditionCollection conditions) : this()
        {
            foreach(Condition c in conditions)
            {
                Add(new Condition(c));
            }
        }

        #region IList Implementation
        /// <summary>
        /// Gets the index of the item specified.
        /// </summary>
        public int IndexOf(Condition item)
        {
            return _lsConditions.IndexOf(item);
        }

        /// <summary>
        /// Inserts an item at the given index.
        /// </summary>
        public void Insert(int index, Condition item)
        {
            ClearCache();
            _lsConditions.Insert(index, item);
        }

        /// <summary>
        /// Removes the <c>Condition</c> item at the specified index.
        /// </summary>
        public void RemoveAt(int index)
        {
            ClearCache();
            _lsConditions.RemoveAt(index);
        }

        /// <summary>
        /// Gets or sets element at the specified index.
        /// </summary>
        public Condition this[int index]
        {
            get
            {
                return _lsConditions[index];
            }
            set
            {
                ClearCache();
                _lsConditions[index] = value;
            }
        }
        #endregion

        #region ICollection Implementation
        public void Add(Condition item)
        {
            ClearCache();
            _lsConditions.Add(item);
        }

        public void Clear()
        {
            ClearCache();
            _lsConditions.Clear();
        }

        public bool Contains(Condition item)
        {
            return _lsConditions.Contains(item);
        }

        public void CopyTo(Condition[] array, int arrayIndex)
        {
            _lsConditions.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsConditions.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(Condition item)
        {
            ClearCache();
            return _lsConditions.Remove(item);
        }
        #endregion

        #region IEnumerable Implementation
        public IEnumerator<Condition> GetEnumerator()
        {
            return ((IEnumerable<Condition>)_lsConditions).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
        #endregion

        private void ClearCache()
        {
            _conditionFields = null;
        }

        public string[] GetFields()
        {
            if (_conditionFields == null)
            {
                // With one condition, that condition's own cached array is returned. Both objects
                // then hold the same array instance.
                if (Count == 1)
                {
                    _conditionFields = this[0].GetFields();
                }
                else
                {
                    // With zero or several conditions, the result is the case-insensitive union of
                    // every condition's fields, keeping the first spelling seen. An empty
                    // collection yields an empty array.
                    Dictionary<string, string> conditionFields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (Condition cond in this)
                    {
                        foreach (string fieldName in cond.GetFields())
                        {
                            if (conditionFields.ContainsKey(fieldName) == false)
                            {
                                conditionFields.Add(fieldName, null);
                            }
                        }
                    }                    
                    List<string> keyList = new List<string>(conditionFields.Count);
                    foreach (KeyValuePair<string, string> p in conditionFields)
                    {
                        keyList.Add(p.Key);
                    }
                    _conditionFields = keyList.ToArray();
                }
            }
            return _conditionFields;
        }

        /// <summary>
        /// Evaluates the specified input using the defined collection of name/value 
        /// conditions.
        /// </summary>
        /// <param name="input">The input to evaluate the condition against.</param>
        /// <returns>The result of the evaluation.  False will be returned if any condition 
        /// specified in the collection fails evaluation, otherwise true is returned if all conditions evaluate to true.</returns>
        public bool IsMatch(Dictionary<string, string> input)
        {
            // Conditions are joined with AND and evaluation stops at the first failure. An empty
            // collection matches every input.
            foreach (Condition cond in this)
            {
                if (cond.IsMatch(input) == false)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Gets a string representation of this condition collection instance.
        /// </summary>
        /// <returns>A <c>string</c> representation of this instance.</returns>
        public override string ToString()
        {
            // Joins the conditions with " AND ", for example 'A' = 'x' AND 'B' > 3. An empty
            // collection gives an empty string.
            string ruleDescription = "";
            for (int i = 0; i < this.Count; i++)
            {
                Condition cond = this[i];

                // append conditions
                ruleDescription += cond.ToString();

                // if we are not at the last condition, + another
                if (i < this.Count - 1)
                {
                    ruleDescription += " AND ";
                }
            }

            return ruleDescription;
        }

        /// <summary>
        /// Deep copy through the copy constructor; no Condition is shared with the source.
        /// </summary>
        public object Clone()
        {
            return new ConditionCollection(this);
        }
    }
}
