/*
 * Holds the server address and username-and-password credentials of a VarioCube locker account
 * filed under LockerApi. Every property is serialized and marked ServiceAccountProperty.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.VarioCubeLockerApi, ServiceType.LockerApi, "VarioCube Locker API")]
    public class VarioCubeLockerApiAccount : ServiceAccountBase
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
