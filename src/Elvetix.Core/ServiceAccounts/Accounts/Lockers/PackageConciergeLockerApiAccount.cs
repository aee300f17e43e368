/*
 * Package Concierge locker API settings, tagged as a LockerApi account: a server address and an
 * API key, both serialized strings.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.PackageConciergeLockerApi, ServiceType.LockerApi, "Package Concierge Locker API")]
    public class PackageConciergeLockerApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }
    }
}
