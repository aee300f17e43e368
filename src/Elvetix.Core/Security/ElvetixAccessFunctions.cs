/*
 * Turns an embedded XML list of access functions into a collection that can be searched by list
 * position, by case-insensitive name and by numeric ID.
 * SecurityHelper.GetAccessFunctionDescriptions reads each function element, fills a description
 * through its internal setters and passes it to the collection's Add. Add puts every item into
 * both lookup maps and the list. Only Add and Clear keep the maps in step with the list; the other
 * list members change the list alone.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using System.Xml;

namespace Elvetix.Core.Security
{
    public class ElvetixAccessFunctionDescription
    {
        /// <summary>
        /// The constructor is internal, so only this assembly can create descriptions, and the ID
        /// cannot change after construction.
        /// </summary>
        internal ElvetixAccessFunctionDescription(int id)
        {
            ID = id;
        }

        public int ID { get; private set; }
        public string Name { get; internal set; }
        public string FriendlyName { get; internal set; }
        public string Description { get; internal set; }

        /// <summary>
        /// Group stays null when the XML gives no group attribute.
        /// </summary>
        public string Group { get; internal set; }
        public bool Obsolete { get; internal set; }
    }

    public class ElvetixAccessFunctionDescriptionCollection : IList<ElvetixAccessFunctionDescription>
    {
        private Dictionary<string, ElvetixAccessFunctionDescription> _hshNameMap;
        private Dictionary<int, ElvetixAccessFunctionDescription> _hshIdMap;
        private List<ElvetixAccessFunctionDescription> _lsInternal = new List<ElvetixAccessFunctionDescription>();

        public ElvetixAccessFunctionDescriptionCollection()
        {
            // Name lookups ignore case, so "Admin" and "ADMIN" find the same entry and also count
            // as duplicates in Add.
            _hshNameMap = new Dictionary<string, ElvetixAccessFunctionDescription>(StringComparer.OrdinalIgnoreCase);
            _hshIdMap = new Dictionary<int, ElvetixAccessFunctionDescription>();
        }

        /// <summary>
        /// Returns null for an unknown name instead of throwing. A null name still throws
        /// ArgumentNullException from ContainsKey.
        /// </summary>
        public ElvetixAccessFunctionDescription this[string name]
        {
            get
            {
                if (_hshNameMap.ContainsKey(name))
                {
                    return _hshNameMap[name];
                }

                return null;
            }
        }

        /// <summary>
        /// Returns null when no description has this ID.
        /// </summary>
        public ElvetixAccessFunctionDescription GetDescriptionById(int id)
        {
            if (_hshIdMap.ContainsKey(id))
            {
                return _hshIdMap[id];
            }

            return null;
        }

        #region IList<ElvetixAccessFunctionDescription> Members

        public int IndexOf(ElvetixAccessFunctionDescription item)
        {
            return _lsInternal.IndexOf(item);
        }

        public void Insert(int index, ElvetixAccessFunctionDescription item)
        {
            _lsInternal.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            _lsInternal.RemoveAt(index);
        }

        public ElvetixAccessFunctionDescription this[int index]
        {
            get
            {
                return _lsInternal[index];
            }
            set
            {
                _lsInternal[index] = value;
            }
        }

        #endregion

        #region ICollection<ElvetixAccessFunctionDescription> Members

        /// <summary>
        /// Dictionary.Add throws ArgumentException on a repeated name or ID, and throws
        /// ArgumentNullException when Name is null, so every item needs a unique name and a unique
        /// ID.
        /// </summary>
        public void Add(ElvetixAccessFunctionDescription item)
        {
            _hshNameMap.Add(item.Name, item);
            _hshIdMap.Add(item.ID, item);
            _lsInternal.Add(item);
        }

        public void Clear()
        {
            _lsInternal.Clear();

            _hshNameMap.Clear();
            _hshIdMap.Clear();
        }

        public bool Contains(ElvetixAccessFunctionDescription item)
        {
            return _lsInternal.Contains(item);
        }

        public void CopyTo(ElvetixAccessFunctionDescription[] array, int arrayIndex)
        {
            _lsInternal.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return _lsInternal.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        /// <summary>
        /// This removes the item from the list only, so the name and ID indexers still return it
        /// afterwards.
        /// </summary>
        public bool Remove(ElvetixAccessFunctionDescription item)
        {
            return _lsInternal.Remove(item);
        }

        #endregion

        #region IEnumerable<ElvetixAccessFunctionDescription> Members

        public IEnumerator<ElvetixAccessFunctionDescription> GetEnumerator()
        {
            return _lsInternal.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            return _lsInternal.GetEnumerator();
        }

        #endregion
    }

    public static class SecurityHelper
    {
        /// <summary>
        /// Builds a new collection on every call by parsing Resources.IntraAccessFunctionsList.
        /// </summary>
        public static ElvetixAccessFunctionDescriptionCollection GetAccessFunctionDescriptions()
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(Resources.IntraAccessFunctionsList);

            ElvetixAccessFunctionDescriptionCollection res = new ElvetixAccessFunctionDescriptionCollection();

            // The XPath is relative to the document, so it matches function elements directly
            // under a root named elvetixAccessFunctions.
            foreach (XmlNode node in doc.SelectNodes("elvetixAccessFunctions/function"))
            {
                // The id, name, friendlyname and desc attributes are required. If one is missing,
                // .Value is read on null and throws NullReferenceException, and a non-numeric id
                // throws FormatException.
                ElvetixAccessFunctionDescription desc = new ElvetixAccessFunctionDescription(Convert.ToInt32(node.Attributes["id"].Value));

                desc.Name = node.Attributes["name"].Value;
                desc.FriendlyName = node.Attributes["friendlyname"].Value;
                desc.Description = node.Attributes["desc"].Value;

                // Defaults to false, so a function without an obsolete attribute counts as
                // current.
                desc.Obsolete = false;

                XmlAttribute attr = null;

                attr = node.Attributes["group"];

                if (attr != null)
                {
                    desc.Group = attr.Value;
                }

                attr = node.Attributes["obsolete"];

                if (attr != null)
                {
                    // Convert.ToBoolean accepts "true" or "false" in any case; any other text
                    // throws FormatException.
                    desc.Obsolete = Convert.ToBoolean(attr.Value);
                }

                // A repeated name or ID in the XML makes Add throw, which stops the whole load.
                res.Add(desc);
            }

            return res;
        }
    }
}
