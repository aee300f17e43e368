/*
 * Holds the settings of a Smiota locker account filed under the LockerApi service type. It keeps a
 * server address, an access key and ID pair, and a username and password.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.SmiotaLockerApi, ServiceType.LockerApi, "Smiota Locker API")]
    public class SmiotaLockerApiAccount : ServiceAccountBase
    {
        /// <summary>
        /// Every property in this class is both a data member and a ServiceAccountProperty.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string ServerAddress { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string AccessKey { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string AccessId { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Username { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Password { get; set; }
    }
}
