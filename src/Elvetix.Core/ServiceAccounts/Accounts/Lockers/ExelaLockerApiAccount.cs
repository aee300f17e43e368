/*
 * Exela locker API settings, tagged as a LockerApi account: a server address and a bearer token,
 * both serialized strings.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.ExelaLockerApi, ServiceType.LockerApi, "Exela Locker API")]
    public class ExelaLockerApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string BearerToken { get; set; }
    }
}
