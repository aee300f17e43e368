/*
 * Result of asset processing: the flag records raised and the processed asset records.
 */
using System.Runtime.Serialization;
using Elvetix.Contracts.Data.Flags;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class ProcessAssetReturnData
    {
        [DataMember]
        public FlagRecord[] AssetFlags { get; set; }
        [DataMember]
        public AssetRecord[] ProcessedAssets { get; set; }

        public AssetRecord ProcessedAsset
        {
            get
            {
                // A null or empty ProcessedAssets gives null; otherwise the first asset is
                // returned.
                if(ProcessedAssets == null || ProcessedAssets.Length == 0)
                    return null;

                return ProcessedAssets[0];
            }
        }
    }
}
