/*
 * Parcel Pending locker API settings, tagged as a LockerApi account: server address, client id,
 * client secret and a scope string.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.ParcelPendingLockerApi, ServiceType.LockerApi, "Parcel Pending Locker API")]
    public class ParcelPendingLockerApiAccount : ServiceAccountBase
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
        /// Free text with no default; it is null unless configured.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string Scope { get; set; }
    }
}
