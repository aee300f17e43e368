/*
 * Mail-server settings for the Email account type: server, port, auth mode, credentials, domain,
 * SSL and STARTTLS switches, a DNS MX switch, and a sender address that ResolvedFromAddress falls
 * back from.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    [DataContract]
    [ServiceAccount(ServiceAccountType.Email, ServiceType.Email, "Email")]
    public class EmailAccount : ServiceAccountBase
    {
        [DataMember]
        [ServiceAccountProperty]
        public string Server { get; set; }

        /// <summary>
        /// A plain int with no range check; it is 0 when never set.
        /// </summary>
        [DataMember]
        [ServiceAccountProperty]
        public int Port { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public Core.Email.SmtpAuthMode AuthMode { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Username { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string Password { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string DomainName { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public bool UseSsl { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public bool UseStartTls { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public bool DnsMxEnabled { get; set; }

        [DataMember]
        [ServiceAccountProperty]
        public string FromAddress { get; set; }

        /// <summary>
        /// Not marked DataMember or ServiceAccountProperty, so it is computed on read and not
        /// serialized. For example, FromAddress null or "" with Username "svc" yields "svc";
        /// otherwise FromAddress wins.
        /// </summary>
        public string ResolvedFromAddress
        {
            get
            {
                if (string.IsNullOrEmpty(FromAddress))
                {
                    return Username;
                }

                return FromAddress;
            }
        }
    }
}
