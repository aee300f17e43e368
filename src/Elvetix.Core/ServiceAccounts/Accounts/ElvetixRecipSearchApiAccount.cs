using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    /// <summary>
    /// Holds only the key for the Elvetix Recipient Search API.
    /// </summary>
    [DataContract]
    [ServiceAccount(ServiceAccountType.ElvetixRecipSearchApi, ServiceType.ElvetixRecipSearchApi, "Elvetix Recipient Search API")]
    public class ElvetixRecipSearchApiAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string ApiKey { get; set; }
    }
}
