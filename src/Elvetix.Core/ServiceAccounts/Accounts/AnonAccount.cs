/*
 * Settings for the anonymous sign-in option. It is an Authentication-tagged data-contract account
 * with an on/off switch and a button label.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.Anonymous, ServiceType.Authentication, "Anonymous")]
    public class AnonAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public bool Enabled { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ButtonCaption { get; set; }
    }
}
