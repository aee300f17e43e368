/*
 * Holds the site identifier and profile of a Live Person Monitor service account, serialized as a
 * data contract.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.LivePersonMonitor
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.LivePersonMonitor, ServiceType.LivePersonMonitor, "Live Person Monitor")]
    public class LivePersonMonitorApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string SiteID { get; set; }

        /// <summary>
        /// ProfileId is serialized but has no ServiceAccountProperty attribute.
        /// </summary>
        [DataMember]
        public int ProfileId { get; set; }
    }
}
