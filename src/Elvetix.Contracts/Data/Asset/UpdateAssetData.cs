/*
 * Pairs an asset record with the DeleteItemVars integers, sent together in one data contract.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class UpdateAssetData
    {
        [DataMember]
        public AssetRecord Asset { get; set; }

        [DataMember]
        public int[] DeleteItemVars { get; set; }
    }
}
