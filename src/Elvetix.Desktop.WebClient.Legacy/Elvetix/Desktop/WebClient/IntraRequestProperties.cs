/*
 * Mutable set of connection, credential and client-identity settings that legacy web requests read
 * when they build and send; the static Default instance is shared by anything not given its own
 * instance.
 */
using Elvetix.Core;
using System;

namespace Elvetix.Desktop.WebClient
{
    public class IntraRequestProperties
    {
        public static IntraRequestProperties Default { get; set; } = new IntraRequestProperties();

        public IntraRequestProperties()
        {
        }

        public string Username { get; set; }
        public string Password { get; set; }
        public string AccessToken { get; set; }

        public int? ProfileId { get; set; }

        public string ClientName { get; set; }
        public ZenneRixClientType? ClientType { get; set; }
        public string ClientVersion { get; set; }
        public string AppInstanceId { get; set; }

        public AuthenticationType AuthType { get; set; }
        public string ServerUrl { get; set; }
        public TimeSpan? Timeout { get; set; }
    }
}
