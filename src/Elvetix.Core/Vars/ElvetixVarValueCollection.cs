/*
 * A list-shaped collection of ElvetixVarValue objects keyed by ID in a SortedDictionary, so
 * enumeration and CopyTo run in ascending ID order and each IList position argument is really a
 * var ID. All writes go through the indexer setter, which keeps at most one value per ID and
 * removes the entry when given null or an empty string.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using System.Runtime.CompilerServices;

namespace Elvetix.Core.Vars
{
    [Serializable]
    [DataContract]

    public class ElvetixVarValueCollection : IList<ElvetixVarValue>
    {
        /// <summary>
        /// Serialized as the data contract; each key equals the ID of the value stored under it,
        /// which the indexer setter enforces.
        /// </summary>
        [DataMember]
        internal SortedDictionary<int, ElvetixVarValue> _varValues;


        public ElvetixVarValueCollection()
        {
            _varValues = new SortedDictionary<int, ElvetixVarValue>();
        }
        
        #region "IList"

        /// <summary>
        /// Returns the item's ID when that ID is present, not a position; the stored entry may be a
        /// different instance than item.
        /// </summary>
        public int IndexOf(ElvetixVarValue item)
        {
            if ((item == null) || !_varValues.ContainsKey(item.ID))
            {
                return -1;
            }

            return item.ID;
        }

        public void Insert(int varId, ElvetixVarValue value)
        {
            this[varId] = value;
        }

        public void RemoveAt(int varId)
        {
            if (_varValues.ContainsKey(varId))
            {
                _varValues.Remove(varId);
            }
        }

        public ElvetixVarValue this[int varId]
        {
            // A missing ID gives a new ElvetixVarValue with a null value; Add routes it back
            // through the setter, which stores nothing for a null value, so the returned object is
            // not kept and Count does not change.
            get
            {
                if (_varValues.ContainsKey(varId))
                {
                    return _varValues[varId];
                }

                var value = new ElvetixVarValue(varId, null);
                this.Add(value);
                return value;
            }
            set
            {
                if ((value != null) && (varId != value.ID))
                {
                    throw new ArgumentException("The varId and ElvetixVarValue.ID must match");
                }

                
                // An empty string counts as null, so setting "" removes the ID.
                var val = value == null ? null : value.Value;
                if (val != null && val is string && (string)val == string.Empty)
                {
                    val = null;
                }

                if (_varValues.ContainsKey(varId))
                {
                    // Remove
                    if (val == null)
                    {
                        _varValues.Remove(varId);
                    }
                    else
                    {
                        // An existing entry is updated in place, so the stored instance keeps its
                        // identity and the passed object is not stored.
                        _varValues[varId].Value = val;
                    }
                    
                }
                else
                {
                    if (val != null)
                    {
                        // A fresh ElvetixVarValue is stored instead of the caller's instance, so
                        // later changes to the passed object do not reach the collection.
                        _varValues.Add(varId, new ElvetixVarValue(varId, val));
                    }
                }
            }
        }

        public void SetValue(int varId, object value)
        {
            this[varId] = new ElvetixVarValue(varId, value);
        }

        public object GetValue(int varId)
        {
            var value = this[varId];
            if (value == null)
            {
                return null;
            }

            return value.Value;
        }

        public void Add(ElvetixVarValue item)
        {
            this[item.ID] = item;
        }

        // We will allow only one ElvetixVarValue for a given ID
        public void Add(int varId, object value)
        {
            this[varId] = new ElvetixVarValue(varId, value);
        }

        public void Clear()
        {
            _varValues.Clear();
        }

        public bool Contains(ElvetixVarValue item)
        {
            return _varValues.ContainsKey(item.ID);
        }

        public void CopyTo(ElvetixVarValue[] array, int arrayIndex)
        {
            _varValues.Values.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get
            {
                return _varValues.Count;
            }
        }

        public bool IsReadOnly
        {
            get { return false; }   // See http://msdn.microsoft.com/en-us/library/system.collections.ilist.isreadonly.aspx
        }

        public bool Remove(ElvetixVarValue item)
        {
            // A null item returns false instead of throwing.
            return (item != null) && Remove(item.ID);
        }

        public bool Remove(int varId)
        {
            return _varValues.Remove(varId);
        }

        #endregion

        #region IEnumerable Members

        public IEnumerator<ElvetixVarValue> GetEnumerator()
        {
            return _varValues.Values.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion
    }
}
