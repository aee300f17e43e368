/*
 * List entry pairing a stored value with its display text, plus a dictionary of extra named data.
 * Both constructors create the dictionary, and the KnownType attributes let DataValue carry an int
 * or a string through data-contract serialization.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [DataContract]
    [KnownType(typeof(int))]
    [KnownType(typeof(string))]
    public class IntraValueListItem
    {
        public IntraValueListItem(object dataValue, string displayText)
        {
            this.AdditionalData = new Dictionary<string, object>();
            this.DataValue = dataValue;
            this.DisplayText = displayText;
        }

        public IntraValueListItem()
        {
            this.AdditionalData = new Dictionary<string, object>();
            this.DataValue = null;
            this.DisplayText = null;
        }

        [DataMember]
        public object DataValue { get; set; }

        [DataMember]
        public string DisplayText { get; set; }

        /// <summary>
        /// Used if only one set of additional data is needed
        /// </summary>
        public object DefaultAdditionalData
        {
            // Stored under the empty-string key, so it shares the dictionary with named entries;
            // yields null when the dictionary or that key is absent.
            get
            {
                if (AdditionalData == null)
                    return null;

                if (!AdditionalData.ContainsKey(string.Empty))
                    return null;

                return AdditionalData[string.Empty];
            }
            set
            {
                // Adds the empty-string entry on first use and overwrites it afterwards.
                if (AdditionalData.ContainsKey(string.Empty))
                    AdditionalData[string.Empty] = value;
                else
                    AdditionalData.Add(string.Empty, value);
            }
        }

        /// <summary>
        /// The setter is internal, so outside code changes entries in the dictionary rather than
        /// replacing it.
        /// </summary>
        [DataMember]
        public Dictionary<string, object> AdditionalData { get; internal set; }     
    }
}
