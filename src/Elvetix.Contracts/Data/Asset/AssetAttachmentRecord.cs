/*
 * Holds one attached file for data-contract transfer: its name parts, description, source path,
 * hash, size, bytes, GUID, MIME type and link. The last write time is stored once, in UTC, and can
 * be read back as UTC or converted to local time.
 */
using System;
using System.Runtime.Serialization;

using System.Security.Cryptography;
namespace Elvetix.Contracts.Data.Asset
{
    [DataContract]
    public class AssetAttachmentRecord
    {
        [DataMember]
        public int Id { get; set; }
        [DataMember]
        public string Name { get; set; }
        [DataMember]
        public string Extension { get; set; }
        [DataMember]
        public string Description { get; set; }
        [DataMember]
        public string OriginalFilepath { get; set; }
        [DataMember]
        public string FileHash { get; set; }
        [DataMember]
        public long Size { get; set; }
        /// <summary>
        /// The internal field is the data member, sent under the name LastWriteTimeUtc, so the wire
        /// carries the UTC value that the setter below produces.
        /// </summary>
        [DataMember(Name = "LastWriteTimeUtc")]
        internal DateTime _dtLastWriteTimeUtc;
        public DateTime LastWriteTime
        {
            get
            {
                // This is a read-only local view computed on each read; assigning a time goes
                // through LastWriteTimeUtc.
                return _dtLastWriteTimeUtc.ToLocalTime();
            }
        }
        public DateTime LastWriteTimeUtc
        {
            get
            {
                return _dtLastWriteTimeUtc;
            }
            set
            {
                // Local and Unspecified kinds are converted as local times; a value already marked
                // Utc is kept as is.
                _dtLastWriteTimeUtc = value.ToUniversalTime();
            }
        }

        [DataMember]
        public byte[] Data { get; set; }
        [DataMember]
        public string FileGuid { get; set; }
        [DataMember]
        public string MimeType { get; set; }
        [DataMember]
        public string Link { get; set; }

        
        


        /// <summary>
        /// Joins with a dot, e.g. Name "report" and Extension "pdf" give "report.pdf"; an empty
        /// Extension leaves a trailing dot.
        /// </summary>
        public string GetFullName()
        {
            return Name + "." + Extension;
        }
    }
}
