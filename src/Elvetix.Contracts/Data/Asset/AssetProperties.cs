using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [Serializable]
    [DataContract]
    public class AssetProperties
    {
        // Status.
        [DataMember]
        public bool IsExisting { get; set; }

        // Purolator Barcode Decoding
        [DataMember]
        public bool IsPurolator { get; set; }

        // This asset came from an external carrier
        [DataMember]
        public bool IsFromExtCarrier { get; set; }

        // ExternalCarrierID (if special carrier type don't look up in database.
        [DataMember]
        public int? ExternalCarrierId { get; set; }
    }
}
