/*
 * MyPup locker API settings: client id, client secret and an environment string whose two known
 * values are the ENV_ constants.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts.Lockers
{
	[DataContract]
	[ServiceAccount(ServiceAccountType.MyPupLockerApi, ServiceType.LockerApi, "MyPup Locker API")]
	public class MyPupLockerApiAccount : ServiceAccountBase
	{
        public const string ENV_STAGING = "staging";
        public const string ENV_PRODUCTION = "prod";

        [DataMember]
		[ServiceAccountProperty]
		public string ClientId { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string ClientSecret { get; set; }

        /// <summary>
        /// New instances start at ENV_PRODUCTION ("prod"). The member name is spelled Environmnent
        /// and is serialized as such.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public string Environmnent { get; set; } = ENV_PRODUCTION;
	}
}
