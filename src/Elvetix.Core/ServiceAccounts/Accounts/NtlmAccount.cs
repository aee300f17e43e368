/*
 * NTLM sign-in settings for the Authentication account type: an on/off switch, a button label, a
 * domain group name filter and callback options.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.Ntlm, ServiceType.Authentication, "NTLM")]
    public class NtlmAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public bool Enabled { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ButtonCaption { get; set; }

        /// <summary>
        /// Free-text filter with no default; it is null when unset.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string DomainGroupNameFilter { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public ExternalCallbackOptions CallbackOptions { get; set; }
    }
}
