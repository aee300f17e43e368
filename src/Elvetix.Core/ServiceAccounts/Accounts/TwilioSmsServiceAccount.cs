/*
 * Twilio SMS settings: an account Sid and auth token, added to the sender number inherited from
 * SmsServiceAccountBase.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
	[DataContract]
	[ServiceAccount(ServiceAccountType.TwilioSms, ServiceType.Sms, "Twilio SMS")]
	public class TwilioSmsServiceAccount : SmsServiceAccountBase
	{
		[DataMember]
		[ServiceAccountProperty]
		public string Sid { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string AuthToken { get; set; }
	}
}
