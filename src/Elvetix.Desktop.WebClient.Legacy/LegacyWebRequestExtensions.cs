using System;

namespace Elvetix.Desktop.WebClient.Legacy
{
    internal static class LegacyWebRequestExtensions
    {
        public static Uri CombineUrl(string baseUrl, string path, params QueryParameter[] queryParameters)
        {
            if (baseUrl.StartsWith("https://", StringComparison.OrdinalIgnoreCase))
            {
                baseUrl = baseUrl.Substring("https://".Length);
            }
            else if (baseUrl.StartsWith("http://", StringComparison.OrdinalIgnoreCase))
            {
                baseUrl = baseUrl.Substring("http://".Length);
            }

            baseUrl = "https://" + baseUrl;

            baseUrl = baseUrl.TrimEnd('/') + "/";

            var combined = path.TrimEnd('/') + "/";

            var queryString = "";
            if (queryParameters != null && queryParameters.Length > 0)
            {
                int i = 0;
                foreach (var param in queryParameters)
                {
                    if (i > 0)
                    {
                        queryString += "&";
                    }
                    // A null value makes Uri.EscapeDataString throw ArgumentNullException.
                    queryString += param.Key + "=" + Uri.EscapeDataString(param.Value);
                    i++;
                }
            }
            return new UriBuilder(baseUrl + combined) { Query = queryString, Scheme = Uri.UriSchemeHttps  }.Uri;
        }

    }

}
