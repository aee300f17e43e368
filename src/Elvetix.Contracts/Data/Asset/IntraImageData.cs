using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// An image carried with an item; ImageData holds the raw bytes and IntraImageType says what
    /// they show.
    /// </summary>
    [DataContract]
    public class IntraImageData
    {
        [DataMember]
        public IntraImageType IntraImageType { get; set; }
        [DataMember]
        public byte[] ImageData { get; set; }
        [DataMember]
        public string ID { get; set; }
        /// <summary>Other name of IntraImageType (not a data member of its own).</summary>
        public IntraImageType ElvetixImageType { get { return IntraImageType; } set { IntraImageType = value; } }
    }

    /// <summary>
    /// Lookups by image type return only the first match when several images share a type.
    /// </summary>
    [CollectionDataContract]
    public class IntraImageDataCollection : System.Collections.Generic.List<IntraImageData>
    {
        public IntraImageDataCollection() : base() { }

        /// <summary>
        /// Gets the index of an image of type.
        /// </summary>
        /// <param name="imgType">Type of the img.</param>
        /// <returns></returns>
        public int IndexOf(IntraImageType imgType)
        {
            // Linear scan; lists are short, one entry per image type in normal use.
            for(int i = 0; i < this.Count; i++)
                if(this[i].IntraImageType == imgType)
                    return i;
            // -1 means no image of that type, matching List.IndexOf.
            return -1;
        }

        /// <summary>
        /// Gets a value indicating whether is a collection contains an image of type.
        /// </summary>
        /// <param name="imgType">Type of the img.</param>
        /// <returns></returns>
        public bool Contains(IntraImageType imgType)
        {
            return IndexOf(imgType) > -1;
        }

        public IntraImageData this[IntraImageType type]
        {
            get
            {
                int i = IndexOf(type);
                // Returns null instead of throwing when the type is absent.
                return i < 0 ? null : this[i];
            }
        }
    }
}
