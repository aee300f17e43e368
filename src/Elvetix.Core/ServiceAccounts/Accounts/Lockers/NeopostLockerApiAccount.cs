/*
 * Neopost locker API settings, tagged as a LockerApi account: server address, customer id,
 * username and password. Each is a serialized string marked as a service-account property.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.NeopostLockerApi, ServiceType.LockerApi, "Neopost Locker API")]
    public class NeopostLockerApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string CustomerId { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Username { get; set; }

        /// <summary>
        /// Held as plain text in the object.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string Password { get; set; }
    }
}
