/*
 * Models a mobile carrier whose gateway template turns a phone number into an address, and a
 * collection that stores carriers both in insertion order and in a per-region lookup by key. Add
 * keeps the two stores in step and Clear empties both; the key and region indexers read the nested
 * dictionaries, while the int indexer, Count and enumeration read the list. Region and key
 * comparisons ignore case. Positional edits, removal, search and copying throw, so carriers can
 * only be added or cleared.
 */
using Elvetix.Core.Utilities;
using System;
using System.Collections;
using System.Collections.Generic;

namespace Elvetix.Core.Notifications
{
    public class CellularCarrier
    {
        public string Name { get; internal set; }
        public string Key { get; internal set; }
        public string Gateway { get; internal set; }
        public string Region { get; internal set; }
        public int? Priority { get; internal set; }

        /// <summary>
        /// Trims the number and removes every space, hyphen and parenthesis, then substitutes the
        /// result for each "{number}" in Gateway; "(12) 34-56" becomes "123456". Other characters,
        /// such as dots or a leading plus, stay. A null or empty number throws
        /// ArgumentNullException.
        /// </summary>
        public string GetGateway(string phoneNumber)
        {
            if (string.IsNullOrEmpty(phoneNumber))
            {
                throw new ArgumentNullException("phoneNumber");
            }

            // Strip off & spaces.
            phoneNumber = phoneNumber.Trim();
            phoneNumber = phoneNumber.Replace(" ", "");
            phoneNumber = phoneNumber.Replace("-", "");
            phoneNumber = phoneNumber.Replace("(", "");
            phoneNumber = phoneNumber.Replace(")", "");

            return Gateway.Replace("{number}", phoneNumber);
        }
    }

    public class CellularCarrierCollection : IList<CellularCarrier>
    {
        /// <summary>
        /// Region used by the single-key indexer.
        /// </summary>
        const string DEFAULT_REGION = "USA";

        List<CellularCarrier> _lsCarriers;
        /// <summary>
        /// Region name to (carrier key to carrier); both levels compare keys without case.
        /// </summary>
        Dictionary<string, Dictionary<string, CellularCarrier>> _hshCarrierByKey;

        /// <summary>
        /// Default
        /// </summary>
        public CellularCarrierCollection()
        {
            _lsCarriers = new List<CellularCarrier>(50);
            _hshCarrierByKey = new Dictionary<string, Dictionary<string, CellularCarrier>>(StringComparer.OrdinalIgnoreCase);
        }

        public int IndexOf(CellularCarrier item)
        {
            throw new NotImplementedException();
        }

        public void Insert(int index, CellularCarrier item)
        {
            throw new NotImplementedException();
        }

        public void RemoveAt(int index)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Looks only in the "USA" region; carriers of other regions need the two-argument indexer.
        /// </summary>
        public CellularCarrier this[string carrierKey]
        {
            get
            {
                return this[carrierKey, CellularCarrierCollection.DEFAULT_REGION];
            }
        }

        /// <summary>
        /// Returns null rather than throwing when the region or the key is unknown.
        /// </summary>
        public CellularCarrier this[string carrierKey, string region]
        {
            get
            {
                if (_hshCarrierByKey.ContainsKey(region))
                {
                    var dict = _hshCarrierByKey[region];
                    if (dict.ContainsKey(carrierKey))
                        return dict[carrierKey];
                }

                return null;
            }
        }

        /// <summary>
        /// Indexes follow the order of Add calls; the setter always throws, so items cannot be
        /// replaced.
        /// </summary>
        public CellularCarrier this[int index]
        {
            get
            {
                return _lsCarriers[index];
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Requires a non-empty Region, and the region's dictionary is created on first use. A key
        /// may appear once per region, so "x" in two regions is allowed, but a second "x" in one
        /// region throws ArgumentException before either store changes, which keeps the list and
        /// the dictionaries consistent.
        /// </summary>
        public void Add(CellularCarrier item)
        {
            if (item == null)
                throw new ArgumentNullException("item");

            if (string.IsNullOrEmpty(item.Region))
                throw new ArgumentException("The Cellular Carriers Region cannot be null");

            // make sure we have the index for this region
            if (!_hshCarrierByKey.ContainsKey(item.Region))
                _hshCarrierByKey.Add(item.Region, new Dictionary<string, CellularCarrier>(StringComparer.OrdinalIgnoreCase));

            // add it to the region hash now
            if (_hshCarrierByKey[item.Region].ContainsKey(item.Key))
                throw new ArgumentException(string.Format("The cellular carrier with key '{0}' already exists.", item.Key));

            _hshCarrierByKey[item.Region].Add(item.Key, item);
            _lsCarriers.Add(item);
        }

        /// <summary>
        /// Empties both stores together so the list and the lookup never disagree.
        /// </summary>
        public void Clear()
        {
            _lsCarriers.Clear();
            _hshCarrierByKey.Clear();
        }

        public bool Contains(CellularCarrier item)
        {
            throw new NotImplementedException();
        }

        public void CopyTo(CellularCarrier[] array, int arrayIndex)
        {
            throw new NotImplementedException();
        }

        public int Count
        {
            get
            {
                return _lsCarriers.Count;
            }
        }

        public bool IsReadOnly
        {
            get
            {
                throw new NotImplementedException();
            }
        }

        public bool Remove(CellularCarrier item)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Enumerates in insertion order.
        /// </summary>
        public IEnumerator<CellularCarrier> GetEnumerator()
        {
            return _lsCarriers.GetEnumerator();
        }

        IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
