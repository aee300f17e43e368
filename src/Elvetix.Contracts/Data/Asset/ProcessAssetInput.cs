/*
 * Request data for processing one asset ID, carried as a data contract. The constructor takes the
 * asset ID and turns multiples off with a count of zero. The other flags keep their default of
 * false, and the other strings stay null.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class ProcessAssetInput
    {
        public ProcessAssetInput(string assetId)
        {
            MultiplesCount = 0;
            IsMultiples = false;
            AssetId = assetId;

        }

        [DataMember] public string AssetId   { get; set; }
        [DataMember] public int MultiplesCount { get; set; }
        [DataMember] public bool IsMultiples { get; set; }
        [DataMember] public bool ProcessExtCarrier { get; set; }
        [DataMember] public bool DecodePurolator { get; set; }
        [DataMember] public bool GenerateUniqueAssetId { get; set; }
        [DataMember] public string ManifestId { get; set; }
        [DataMember] public string ProcessType { get; set; }


    }
}
