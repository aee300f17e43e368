using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Gets the collection of all highlight rules.
    /// </summary>
    public class HighlightRulesCollection : IList<HighlightRule>
    {
        /// <summary>
        /// _fields and _hshFields cache the union of fields across all rules, and every list change
        /// below clears both. Editing the conditions of a rule already in the list does not clear
        /// them.
        /// </summary>
        private List<HighlightRule> _lsRules;
        private string[] _fields;
        private Dictionary<string, string> _hshFields;

        public HighlightRulesCollection()
        {
            _lsRules = new List<HighlightRule>();
        }

        /// <summary>
        /// Every rule is deep-copied, so the new collection shares no rule, condition or appearance
        /// with the source.
        /// </summary>
        public HighlightRulesCollection(
            HighlightRulesCollection rules) : this()
        {
            foreach(HighlightRule r in rules)
            {
                Add(new HighlightRule(r));
            }
        }

        #region IList Implementation
        /// <summary>
        /// Gets the index of the specified highlight rule item in the collection.
        /// </summary>
        public int IndexOf(HighlightRule item)
        {
            return _lsRules.IndexOf(item);
        }

        /// <summary>
        /// Inserts a new rule into the collection at the specified index.
        /// </summary>
        public void Insert(int index, HighlightRule item)
        {
            // Position decides priority in FindMatch, so inserting a rule can change which rule
            // wins.
            ClearCache();
            _lsRules.Insert(index, item);
        }

        /// <summary>
        /// Removes the item from the collection at the specified index.
        /// </summary>
        public void RemoveAt(int index)
        {
            ClearCache();
            _lsRules.RemoveAt(index);
        }

        /// <summary>
        /// Gets a <see cref="HighlightRule"/> for the item at the specified index in the collection.
        /// </summary>
        public HighlightRule this[int index]
        {
            get
            {
                return _lsRules[index];
            }
            set
            {
                ClearCache();
                _lsRules[index] = value;
            }
        }
        #endregion

        #region ICollection Implementation
        /// <summary>
        /// Adds the specified highlight rule item.
        /// </summary>
        public void Add(HighlightRule item)
        {
            ClearCache();
            _lsRules.Add(item);
        }

        /// <summary>
        /// Clears all the items in the collection.
        /// </summary>
        public void Clear()
        {
            ClearCache();
            _lsRules.Clear();
        }

        /// <summary>
        /// Gets a value indicating whether this collection contains the specified <see cref="HighlightRule"/> item.
        /// </summary>
        /// <param name="item">The <see cref="HighlightRule"/> item to check for.</param>
        /// <returns>True is returned if the collection contains the specified item.</returns>
        public bool Contains(HighlightRule item)
        {
            return _lsRules.Contains(item);
        }

        /// <summary>
        /// Copies all <see cref="HighlightRule"/> items starting at the specified <c>arrayIndex</c> into the specified array.
        /// </summary>
        public void CopyTo(HighlightRule[] array, int arrayIndex)
        {
            _lsRules.CopyTo(array, arrayIndex);
        }

        /// <summary>
        /// Gets the number of highlight rule items in the collection.
        /// </summary>
        public int Count
        {
            get { return _lsRules.Count; }
        }

        /// <summary>
        /// Gets a value indicating whether this collection is read only.
        /// </summary>
        public bool IsReadOnly
        {
            get { return false; }
        }

        /// <summary>
        /// Removes the specified item if it exists in this collection.
        /// </summary>
        /// <param name="item">The item to remove.</param>
        /// <returns>True is returned if the item exists and is removed, otherwise false is returned.</returns>
        public bool Remove(HighlightRule item)
        {
            ClearCache();
            return _lsRules.Remove(item);
        }
        #endregion

        #region IEnumerable Implementation
        /// <summary>
        /// Gets an enumerator of all items in this collection.
        /// </summary>
        /// <returns></returns>
        public IEnumerator<HighlightRule> GetEnumerator()
        {
            return ((IEnumerable<HighlightRule>)_lsRules).GetEnumerator();
        }
        #endregion

        #region IEnumerable Implementation
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
        #endregion

        /// <summary>
        /// Clears the stored and optimized collections values for this <see cref="HighlightRulesCollection"/>.
        /// </summary>
        private void ClearCache()
        {
            _fields = null;
            _hshFields = null;
        }

        /// <summary>
        /// Gets a string dictionary collection of field names.  This method will scan all instances of <c>HighlightRule</c> items
        /// in this collection, and will gather a unique summary of all of the field names referenced in the conditions of all
        /// stored rules.
        /// </summary>
        /// <returns>A string dictionary collection of the rules in this collection.</returns>
        private Dictionary<string, string> GetFieldsDictionary()
        {
            // Built once until the next list change. Keys are case-insensitive, and a field used
            // by several rules appears once, with the first spelling seen.
            if (_hshFields == null)
            {
                _hshFields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                foreach (HighlightRule rule in this)
                {
                    foreach (string conditionField in rule.Conditions.GetFields())
                    {
                        if (_hshFields.ContainsKey(conditionField) == false)
                        {
                            _hshFields.Add(conditionField, null);
                        }
                    }
                }
            }
            return _hshFields;
        }

        /// <summary>
        /// Gets all the fields that are referenced by all conditions in all rules stored by this <see cref="HighlightRulesCollection"/>.
        /// </summary>
        public string[] GetFields()
        {
            // Built from the cached dictionary's keys and reused until the next list change.
            if (_fields == null)
            {
                List<string> keyList = new List<string>();
                foreach(KeyValuePair<string, string> p in GetFieldsDictionary())
                {
                    keyList.Add(p.Key);
                }
                _fields = keyList.ToArray();
            }
            return _fields;
        }

        /// <summary>
        /// Gets the first most specific <c>HighlightRule</c> that can be found in this collection that matches the 
        /// specified input.
        /// </summary>
        /// <param name="input">The input to match against a rule in this collection.</param>
        /// <returns>
        /// Will return null if no rule can be found, otherwise will return the first most specific rule
        /// evaluated found that matches the input specified.
        /// </returns>
        public HighlightRule FindMatch(Dictionary<string, string> input)
        {
            // Rules are tried in list order and the first match wins, so "most specific" means
            // earliest in the list. A rule with no conditions matches everything and shadows every
            // rule after it. Null is returned when nothing matches or the collection is empty.
            foreach (HighlightRule rule in this)
            {
                if (rule.IsMatch(input))
                {
                    return rule;
                }
            }
            return null;
        }
    }
}
