using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// Both properties carry [DataMember], so DataContractSerializer writes the id and the image
    /// bytes.
    /// </summary>
    [DataContract]
    public class AssetImageRecord
    {
        [DataMember]
        public string Id { get; set; }
        [DataMember]
        public byte[] Data { get; set; }
    }
}
