/*
 * Holds the Bing Maps key for the MapsApi service type.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Maps
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.BingMapsApi, ServiceType.MapsApi, "Bing Maps")]
    public class BingMapsApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }

        /// <summary>
        /// Serialized but lacking ServiceAccountProperty, unlike ApiKey.
        /// </summary>
        [DataMember]
        public int ProfileId { get; set; }
    }
}
