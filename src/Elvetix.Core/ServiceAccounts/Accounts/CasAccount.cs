/*
 * Settings for CAS sign-in, tagged as an Authentication account: an on/off switch, a button label,
 * the CAS server base URL, a name-identifier attribute and callback options.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.Cas, ServiceType.Authentication, "CAS")]
    public class CasAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public bool Enabled { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ButtonCaption { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string CasServerUrlBase { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string NameIdentifierAttribute { get; set; }

        /// <summary>
        /// This is a nested object, so it is serialized whole and stays null when never set.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public ExternalCallbackOptions CallbackOptions { get; set; }
    }
}
