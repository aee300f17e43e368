/*
 * Abstract base that gives SMS accounts a sender number, displayed under the name From.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
	[DataContract]
	public abstract class SmsServiceAccountBase : ServiceAccountBase
	{
		[DataMember]
		[ServiceAccountProperty("From")]
		public string FromPhoneNumber { get; set; }
	}
}
