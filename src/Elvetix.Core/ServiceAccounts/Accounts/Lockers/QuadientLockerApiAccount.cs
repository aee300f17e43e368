/*
 * Holds the server address and API key of a Quadient locker account filed under the LockerApi
 * service type. Both are data members marked ServiceAccountProperty.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.QuadientLockerApi, ServiceType.LockerApi, "Quadient Locker API")]
    public class QuadientLockerApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }
    }
}
