/*
 * Holds the server address, username, password and API key of a ValriNex locker account. Every
 * property is both a serialized data member and a ServiceAccountProperty.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    /// <summary>
    /// Two ServiceAccount attributes map both ValriNexLockerApi and ValriNexApi types to this
    /// one class.
    /// </summary>
    [DataContract]
    [ServiceAccount(ServiceAccountType.ValriNexLockerApi, ServiceType.LockerApi, "ValriNex Locker API")]
    [ServiceAccount(ServiceAccountType.ValriNexApi, ServiceType.LockerApi, "ValriNex Locker API")]
    public class ValriNexLockerApiAccount : ServiceAccountBase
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

        /// <summary>
        /// ApiKey sits beside Username and Password, so the same set of credentials is kept for
        /// both account types this class is registered under.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }
    }
}
