/*
 * Pitney Bowes locker API settings: server address, client id, client secret and an
 * authentication-type string.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.PbLockerApi, ServiceType.LockerApi, "Pitney Bowes Locker API")]
    public class PbIntelligentLockersApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ClientId { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ClientSecret { get; set; }

        /// <summary>
        /// New instances start as "BearerToken". Any other string is accepted, since nothing here
        /// checks it.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string AuthenticationType { get; set; } = "BearerToken";
    }
}
