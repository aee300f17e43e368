using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// Neither property carries [DataMember], so DataContractSerializer writes this type with no
    /// members.
    /// </summary>
    [DataContract]
    public class AssetImageRecord
    {
        public string Id { get; set; }
        public byte[] Data { get; set; }
    }
}
