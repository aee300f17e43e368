/*
 * Serializable request and result contracts for processing an asset id against external carriers.
 * The input carries the asset id and whether Purolator decoding is wanted. The result reports
 * whether processing happened, the original and processed ids, and the matched external carrier.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Carrier {
    [DataContract]
    public class ProcessExternalCarrierInput {
        /// <summary>
        /// Purolator decoding stays off unless the caller sets DecodePurolator.
        /// </summary>
        public ProcessExternalCarrierInput(string assetId) {
            this.DecodePurolator = false;
            this.AssetId = assetId;
        }

        [DataMember]
        public string AssetId { get; set; }

        [DataMember]
        public bool DecodePurolator { get; set; }
    }

    [DataContract]
    public class ProcessExternalCarrierResult {
        public ProcessExternalCarrierResult() {
            this.Processed = false;
            this.IsPurolator = false;
        }

        [DataMember]
        public bool Processed { get; set; }

        [DataMember]
        public string AssetId { get; set; }

        [DataMember]
        public string ProcessedAssetId { get; set; }

        [DataMember]
        public bool IsPurolator { get; set;  }

        [DataMember]
        public string ExternalCarrierName { get; set; }

        [DataMember]
        public string ExternalCarrierCode { get; set; }

        [DataMember]
        public int? ExternalCarrierId { get; set; }
    } 
}
