/*
 * Pulls a readable message out of a failed HTTP response.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace Elvetix.Desktop.WebClient.Legacy
{
    public static class WebExceptionExtensions
    {
        public static string GetProtocolErrorResponseMessage(this WebException ex)
        {
            // Only protocol errors carry a server response. Every other status returns null.
            if (ex.Status == WebExceptionStatus.ProtocolError)
            {
                // Reading and disposing the stream consumes the body, so it cannot be read again
                // afterwards.
                using (var responseStream = ex.Response.GetResponseStream())
                using (var reader = new StreamReader(responseStream))
                {
                    string response = reader.ReadToEnd();
                    // A body that is not JSON makes this throw. An empty body gives null, and the
                    // raw empty text is returned.
                    var dictionary = JsonConvert.DeserializeObject<Dictionary<string, object>>(response);
                    string message = response;
                    // The "Message" key is matched case-sensitively. For {"Message":"Denied"} the
                    // result is "Denied", and without that key the whole body text is returned.
                    if (dictionary != null && dictionary.ContainsKey("Message"))
                    {
                        message = Convert.ToString(dictionary["Message"]);
                    }
                    return message;
                }
            }

            return null;
        }
    }
}
