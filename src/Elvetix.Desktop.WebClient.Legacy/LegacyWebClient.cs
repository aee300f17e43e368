/*
 * Checks that the request settings hold a server URL, client name, app instance id and client
 * type, then passes them to the request factories. Properties starts as the static Default object
 * itself, not a copy, so later edits to that object reach this client too. The checks run on every
 * create call, and a missing setting surfaces as an ArgumentNullException naming that setting.
 */
using Elvetix.Desktop.Core.Legacy;

using System;

namespace Elvetix.Desktop.WebClient.Legacy
{
    public class LegacyWebClient
    {
        public IntraRequestProperties Properties { get; set; } = IntraRequestProperties.Default;

        public LegacyWebClient()
        {
        }

        private void AssertPropertiesValid()
        {
            if (string.IsNullOrEmpty(Properties.ServerUrl)) { throw new ArgumentNullException("ServerUrl"); }
            if (string.IsNullOrEmpty(Properties.ClientName)) { throw new ArgumentNullException("ClientName"); }
            if (string.IsNullOrEmpty(Properties.AppInstanceId)) { throw new ArgumentNullException("AppInstanceId"); }
            if (!Properties.ClientType.HasValue) { throw new ArgumentNullException("ClientType"); }
        }

        public LegacyWebRequest CreateRequest(string path, params QueryParameter[] queryParameters)
        {
            AssertPropertiesValid();

            return LegacyWebRequest.Create(Properties, path, queryParameters);
        }

        public LegacyWebRequestMultipart CreateMultipartRequest(string path, params QueryParameter[] queryParameters)
        {
            AssertPropertiesValid();

            return LegacyWebRequestMultipart.Create(Properties, path, queryParameters);

        }

    }

}
