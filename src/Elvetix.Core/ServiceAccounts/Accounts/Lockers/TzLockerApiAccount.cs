/*
 * Holds the server address and username-and-password credentials of a TZ locker account. It is
 * registered as TzLocker under the LockerApi service type, and every property is a
 * ServiceAccountProperty.
 */
using System.Runtime.Serialization;
using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.TzLocker, ServiceType.LockerApi, "TZ Locker API")]
    public class TzLockerApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Username { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Password { get; set; }
    }
}
