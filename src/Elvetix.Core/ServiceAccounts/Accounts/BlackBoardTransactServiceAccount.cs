/*
 * Connection settings for the Blackboard Transact API, tagged as an IdService account. Each value
 * is a data-contract string marked with ServiceAccountProperty.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.BlackboardTransactApi, ServiceType.IdService, "Blackboard Transact API")]
    public class BlackBoardTransactServiceAccount : ServiceAccountBase
    {
        /// <summary>
        /// Removing DataMember from any member here drops it from DataContract serialization.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string ServiceUrl { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ConsumerKey { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string ConsumerSecret { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string InstitutionRoute { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string MerchantAuthorization { get; set; }
    }
}
