/*
 * Google sign-in settings for the Authentication account type: an on/off switch, a button label,
 * an OAuth client id and secret key, and callback options.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.Google, ServiceType.Authentication, "Google")]
    public class GoogleAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public bool Enabled { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ButtonCaption { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ClientId { get; set; }

        /// <summary>
        /// Kept as plain serialized text, the same as the other members.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string ClientSecretKey { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public ExternalCallbackOptions CallbackOptions { get; set; }
    }
}
