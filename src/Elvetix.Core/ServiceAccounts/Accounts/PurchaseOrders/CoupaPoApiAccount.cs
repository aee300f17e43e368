/*
 * Coupa purchase-order API settings, tagged as a PoSystem account: server address, client id and
 * client secret, each a serialized string.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.PurchaseOrders
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.CoupaPoApi, ServiceType.PoSystem, "Coupa API")]
    public class CoupaPoApiAccount : ServiceAccountBase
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
    }
}
