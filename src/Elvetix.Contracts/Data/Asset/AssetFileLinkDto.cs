/*
 * Describes a stored file by name, GUID, MIME type, hash string, size and link for data-contract
 * transfer.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class AssetFileLinkDto
    {
        [DataMember]
        public string FileName { get; set; }
        [DataMember]
        public string FileGuid { get; set; }
        [DataMember]
        public string MimeType { get; set; }
        [DataMember]
        public string Sha256Hash { get; set; }
        [DataMember]
        public long FileSize { get; set; }
        [DataMember]
        public string Link { get; set; }

        /// <summary>
        /// Anything that formats this object through ToString shows just the file name.
        /// </summary>
        public override string ToString()
        {
            return FileName;
        }
    }
}
