/*
 * Pairs one attachment with the asset history IDs it targets; Tag has no DataMember, so it is not
 * serialized.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class AssetAttachmentUpload
    {
        [DataMember]
        public int[] AssetHistoryIds { get; set; }

        [DataMember]
        public AssetAttachmentRecord File { get; set; }

        public object Tag { get; set; }
        
    }
}
