using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.License
{
    /// <summary>
    /// The server's licence as the desktop client sees it (ElriNorData.LicenseAuthInfo).
    /// </summary>
    [DataContract]
    public class LicenseInfo
    {
        /// <summary>
        /// An evaluation licence: the client shows so in its title and status bar.
        /// </summary>
        [DataMember]
        public bool IsEvaluationLicense { get; set; }
    }
}
