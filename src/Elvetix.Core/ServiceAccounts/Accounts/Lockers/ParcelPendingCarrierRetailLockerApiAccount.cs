/*
 * Parcel Pending carrier/retail locker API settings: server address, username, password and an API
 * key. It is a separate account type from ParcelPendingLockerApiAccount, which uses client
 * credentials and a scope instead.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.ParcelPendingCarrierRetailLockerApi, ServiceType.LockerApi, "Parcel Pending - Carrier/Retail Locker API")]
    public class ParcelPendingCarrierRetailLockerApiAccount : ServiceAccountBase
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

        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }
    }
}
