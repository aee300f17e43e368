/*
 * Holds the queries and column lists that describe a mobile delivery configuration. Both delivery
 * templates derive from it and fill in values in their constructors. Every member is marked for
 * DataContract and the object serializer.
 */
using Elvetix.Core.ObjectSerializer;
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.ConfigurationSets.MobileDelivery
{
    [DataContract]
    [SerializableObject(Version = 1)]
    public class DeliveryConfigurationSet
    {
        [DataMember]
        [SerializableProperty]
        public string ItemsQuery { get; set; }

        [DataMember]
        [SerializableProperty]
        public string SummaryViewQuery { get; set; }

        [DataMember]
        [SerializableProperty]
        public string[] ItemSelectionColumns { get; set; }

        [DataMember]
        [SerializableProperty]
        public string[] SummaryViewColumns { get; set; }

        [DataMember]
        [SerializableProperty]
        public string[] ItemViewColumns { get; set; }

        [DataMember]
        [SerializableProperty]
        public string[] ScanLookupColumns { get; set; }

        [DataMember]
        [SerializableProperty]
        public string RouteQuery { get; set; }

        /// <summary>
        /// Nullable, so no test client process is set unless one is assigned; neither template
        /// assigns it.
        /// </summary>
        [DataMember]
        [SerializableProperty]
        public int? TestClientProcessId { get; set; }
    }
}
