/*
 * 2Ship shipping API settings, tagged as a ShippingApi account: server address, API key, client id
 * and a web URL. Each is a serialized string marked as a service-account property.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Shipping
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.TwoShipApi, ServiceType.ShippingApi, "2Ship API")]
    public class TwoShipApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ClientId { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string WebUrl { get; set; }
    }
}
