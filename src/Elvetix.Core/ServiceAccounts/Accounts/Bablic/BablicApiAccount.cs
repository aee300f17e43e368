/*
 * Holds the settings of a Bablic localization account. It is registered through the ServiceAccount
 * attribute and serialized as a data contract.
 */
using System;
using System.Runtime.Serialization;
using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ServiceAccounts.Accounts.Bablic
{
    [DataContract]
    [ServiceAccount( ServiceAccountType.BablicApi, ServiceType.BablicApi, "Bablic Localization" )]
    public class BablicApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Version { get; set; }

        /// <summary>
        /// ProfileId is serialized but, unlike ApiKey and Version, has no ServiceAccountProperty
        /// attribute.
        /// </summary>
        [DataMember]
        public int ProfileId { get; set; }
    }
}
