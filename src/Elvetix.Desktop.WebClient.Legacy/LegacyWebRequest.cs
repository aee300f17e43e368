/*
 * Wraps one HttpWebRequest in a fluent builder that sets content types, timeout and authorization,
 * then sends a body and turns the response into a typed result. Create builds the https URL and
 * sets JSON for both directions. Chained calls such as SendsXml, ContentType or UseAuthorization
 * then adjust the pending request, and Send, Get or Post must come last. Send adds the client
 * headers, picks a body writer from the request content type, and picks a parser from the
 * requested type and the response content type. The outcome is left in LastResponseCode,
 * LastResponseHeaders and LastError.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;
using System.Text;
using System.Xml;

namespace Elvetix.Desktop.WebClient.Legacy
{
    /// <summary>
    /// Each instance wraps a single HttpWebRequest, which can be sent only once, so a new instance
    /// is needed per call.
    /// </summary>
    public class LegacyWebRequest
    {
        /// <summary>
        /// Assigned in Create and changed in place by every fluent method; it is set for any
        /// instance built by Create.
        /// </summary>
        private HttpWebRequest _request;
        /// <summary>
        /// Converters for the request body and for JSON responses; Create sets both to empty arrays
        /// through the params calls, and a later SendsJson or ReceivesJson replaces them.
        /// </summary>
        private JsonConverter[] _requestJsonConverters;
        private JsonConverter[] _responseJsonConverters;

        /// <summary>
        /// Create overwrites this with the properties it is given; edits made through it change
        /// that object for every other holder.
        /// </summary>
        public IntraRequestProperties Properties { get; set; } = IntraRequestProperties.Default;
        /// <summary>
        /// Header names compare case-insensitively. The value is replaced only when a response
        /// arrives without a WebException, so after a failed Send it still holds the previous
        /// headers.
        /// </summary>
        public Dictionary<string, string[]> LastResponseHeaders { get; private set; } = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// Private so that instances come only from Create, which sets _request.
        /// </summary>
        private LegacyWebRequest()
        {
        }

        /// <summary>
        /// Uses the shared Default properties without the checks LegacyWebClient makes, so
        /// ServerUrl and ClientType must already be set there or URL building or Send fails.
        /// </summary>
        public static LegacyWebRequest Create(string path)
        {
            return Create(IntraRequestProperties.Default, path);
        }

        public static LegacyWebRequest Create(IntraRequestProperties properties, string path, params QueryParameter[] queryParameters)
        {
            var request = new LegacyWebRequest();
            request.Properties = properties;
            request._request = (HttpWebRequest)HttpWebRequest.Create(CombineUrl(properties.ServerUrl, path, queryParameters));

            if (properties.Timeout.HasValue)
            {
                // Timeout is in whole milliseconds and has to fit in an int, which is about 24.8
                // days.
                request._request.Timeout = (int)properties.Timeout.Value.TotalMilliseconds;
            }

            // Both calls pass no converters, giving JSON in both directions with empty converter
            // arrays.
            request.SendsJson();
            request.ReceivesJson();

            return request;
        }

        public int? ApiVersion { get; set; }

        public Exception LastError { get; set; }

        public LegacyWebRequest SendsXml()
        {
            // Only the content type changes; any JSON converters stay set but go unused, because
            // Send then routes the body to WriteXmlRequestBody.
            _request.ContentType = "application/xml";
            return this;
        }

        public LegacyWebRequest SendsJson(params JsonConverter[] jsonConverters)
        {
            _requestJsonConverters = jsonConverters;
            _request.ContentType = "application/json";
            return this;
        }

        public LegacyWebRequest RequestTimeout(TimeSpan timeout)
        {
            // Overrides any timeout taken from Properties in Create.
            _request.Timeout = (int)timeout.TotalMilliseconds;
            return this;
        }

        public LegacyWebRequest ContentType(string contentType)
        {
            // A type containing neither "json" nor "xml" makes Send write Stream or byte[] bodies
            // raw; any other body type then throws NotImplementedException.
            _request.ContentType = contentType;
            return this;
        }

        public LegacyWebRequest ReceivesXml()
        {
            _request.Accept = "application/xml";
            return this;
        }

        public LegacyWebRequest ReceivesJson(params JsonConverter[] converters)
        {
            _responseJsonConverters = converters;
            _request.Accept = "application/json";
            return this;
        }

        public LegacyWebRequest AllowAutoRedirect()
        {
            _request.AllowAutoRedirect = true;
            return this;
        }

        public LegacyWebRequest UseAuthorization()
        {
            // An access token takes precedence over every AuthType setting.
            if (!string.IsNullOrEmpty(Properties.AccessToken))
            {
                _request.Headers.Add("X-BRIVOBEX-Authorization", "Bearer " + Properties.AccessToken);
            }
            else
            {
                switch (Properties.AuthType)
                {
                    case AuthenticationType.IntraAuth:
                        {
                            // Basic credentials are the UTF-8 base64 of "user:password", e.g.
                            // "ann" and "pw" give "YW5uOnB3". If either value is missing, no
                            // header is added and no error is raised.
                            if (!string.IsNullOrEmpty(Properties.Username) && !string.IsNullOrEmpty(Properties.Password))
                            {
                                var credString = Properties.Username + ":";
                                credString += Properties.Password;
                                _request.Headers.Add("X-BRIVOBEX-Authorization", "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(credString)));
                                _request.UseDefaultCredentials = false;
                            }
                            break;
                        }
                    case AuthenticationType.Windows:
                        {
                            // Windows sends the process's default credentials instead of a header.
                            _request.UseDefaultCredentials = true;
                            break;
                        }
                    default:
                        throw new NotSupportedException(string.Format("Authentication Type: {0}", Properties.AuthType));
                }
            }

            return this;
        }

        private static Uri CombineUrl(string baseUrl, string path, params QueryParameter[] queryParameters)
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
                    queryString += param.Key + "=" + Uri.EscapeDataString(param.Value);
                    i++;
                }
            }
            // UriBuilder supplies the leading "?" when the query is not empty, and adds none when
            // it is.
            return new UriBuilder(baseUrl + combined) { Query = queryString, Scheme = Uri.UriSchemeHttps }.Uri;
        }

        /// <summary>
        /// Sends a request to the mapped web api url with the client and content headers
        /// </summary>
        /// <typeparam name="TResponse">the model to try to cast the response to</typeparam>
        /// <param name="httpMethod">GET, POST, PUT, DELETE...</param>
        /// <param name="requestBody">The object that represents the request body</param>
        /// <returns>The response parsed into the model provided</returns>
        public TResponse Send<TResponse>(string httpMethod, object requestBody)
        {
            // Cleared first so LastError reflects only this call.
            LastError = null;

            // Add method
            _request.Method = httpMethod;

            // Add headers
            AddHeaders();

            // Add body
            if (requestBody != null)
            {
                // Method and headers are set before the request stream is opened, because
                // HttpWebRequest rejects header changes after that. Disposing the stream completes
                // the body.
                using (Stream requestStream = _request.GetRequestStream())
                {
                    // The content type is checked first, so under the default JSON type even a
                    // Stream or byte[] body goes through the JSON serializer.
                    if (IsJsonRequest(_request))
                    {
                        WriteJsonRequestBody(requestStream, requestBody);
                    }
                    else if (IsXmlRequest(_request))
                    {
                        WriteXmlRequestBody(requestStream, requestBody);
                    }
                    else if (requestBody is Stream)
                    {
                        ((Stream)requestBody).CopyTo(requestStream);
                    }
                    else if (requestBody is byte[])
                    {
                        byte[] bytes = (byte[])requestBody;
                        requestStream.Write(bytes, 0, bytes.Length);
                    }
                    else
                    {
                        throw new NotImplementedException();
                    }
                }
            }
            else
            {
                // A call without a body sends an explicit zero length.
                _request.ContentLength = 0;
            }

            HttpWebResponse response = null;

            try
            {
                // GetResponse throws WebException for error statuses such as 404 or 500, so the
                // following lines run only for responses it accepts.
                response = (HttpWebResponse)_request.GetResponse();
                LastResponseCode = response.StatusCode;
                LastResponseHeaders = ConvertHeaders(response.Headers);
                ThrowExceptionOnError(response);

                // The body is parsed here, before finally closes the response, so a Stream result
                // is a copy and not the live network stream.
                return ParseResponse<TResponse>(response);

            }
            catch (WebException ex)
            {
                // The error and, when the server answered, its status code are recorded before the
                // original exception is rethrown.
                LastError = ex;
                if (ex.Response is HttpWebResponse)
                {
                    var httpResponse = (HttpWebResponse)ex.Response;
                    LastResponseCode = httpResponse.StatusCode;
                }

                if (response != null)
                {
                    response.Close();
                }
                throw;
            }
            finally
            {
                if (response != null)
                {
                    response.Close();
                }
            }
        }

        /// <summary>
        /// Returns null both for a null response and for any read failure, so a null result does
        /// not tell these apart.
        /// </summary>
        private static string ReadResponse(HttpWebResponse response)
        {
            if (response == null)
            {
                return null;
            }
            try
            {
                using (var reader = new StreamReader(response.GetResponseStream()))
                {
                    return reader.ReadToEnd();
                }
            }
            catch (Exception)
            {
                // Exception getting response
            }
            return null;
        }

        /// <summary>
        /// Null until a response arrives or an error carries one; a WebException without a
        /// response, such as a timeout, leaves the previous value.
        /// </summary>
        public HttpStatusCode? LastResponseCode { get; private set; }

        /// <summary>
        /// GetValues splits each header into its separate values. The header collection's keys are
        /// already unique regardless of case, so Add does not collide in this case-insensitive
        /// dictionary.
        /// </summary>
        private static Dictionary<string, string[]> ConvertHeaders(WebHeaderCollection headers)
        {
            var dictionary = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            foreach (var key in headers.Keys)
            {
                var str = (string)key;
                var vals = headers.GetValues(str);
                dictionary.Add(str, vals);
            }
            return dictionary;
        }

        /// <summary>
        /// Disposing the writers also closes the request stream before Send disposes it again.
        /// Converters from SendsJson go into a new serializer on each call, and null properties are
        /// written out explicitly.
        /// </summary>
        private void WriteJsonRequestBody(Stream requestStream, object value)
        {
            using (var sw = new StreamWriter(requestStream))
            using (var jsonWriter = new JsonTextWriter(sw))
            {
                var serializer = new JsonSerializer();
                if (_requestJsonConverters != null)
                {
                    foreach (var converter in _requestJsonConverters)
                    {
                        serializer.Converters.Add(converter);
                    }
                }
                serializer.NullValueHandling = NullValueHandling.Include;
                serializer.Serialize(jsonWriter, value);
            }
        }

        /// <summary>
        /// Named types use DataContractSerializer directly. An anonymous object such as new { id =
        /// 5, name = "x" } becomes a &lt;parameters&gt; root with &lt;id&gt; and &lt;name&gt;
        /// children in reflection order. Each child holds its value serialized in its own data
        /// contract element, and a null value leaves that child empty.
        /// </summary>
        public static void WriteXmlRequestBody(Stream requestStream, object value)
        {
            if (!IsAnonymousType(value.GetType()))
            {
                var xmlSerializer = new DataContractSerializer(value.GetType());
                xmlSerializer.WriteObject(requestStream, value);
            }
            else
            {
                var properties = value.GetType().GetProperties();

                var elementName = "parameters";

                var settings = new XmlWriterSettings()
                {
                    Indent = false,
                    Encoding = Encoding.UTF8
                };

                using (var xw = XmlWriter.Create(requestStream, settings))
                {
                    xw.WriteStartDocument();

                    xw.WriteStartElement(elementName);

                    foreach (var property in properties)
                    {
                        xw.WriteStartElement(property.Name);

                        var propValue = property.GetValue(value, null);
                        if (propValue != null)
                        {
                            var xmlSerializer = new DataContractSerializer(propValue.GetType());
                            xmlSerializer.WriteObject(xw, propValue);
                        }

                        xw.WriteEndElement();
                    }

                    xw.WriteEndElement();

                    xw.WriteEndDocument();
                }
            }
        }

        /// <summary>
        /// Both tests must pass: the compiler-generated attribute alone also matches other
        /// generated classes, and the name test narrows it to anonymous types.
        /// </summary>
        public static bool IsAnonymousType(Type type)
        {
            bool hasAnonymousType = type.GetCustomAttributes(typeof(CompilerGeneratedAttribute), false).Count() > 0;
            bool nameContainsAnonymousType = type.FullName.Contains("AnonymousType");
            return hasAnonymousType && nameContainsAnonymousType;
        }

        /// <summary>
        /// Only 200, 201 and 204 count; other 2xx codes such as 202 return false.
        /// </summary>
        private static bool IsSucccessStatusCode(HttpStatusCode statusCode)
        {
            if (statusCode == HttpStatusCode.OK
                    || statusCode == HttpStatusCode.Created
                    || statusCode == HttpStatusCode.NoContent)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// ClientType.Value throws InvalidOperationException when ClientType is unset, which
        /// LegacyWebClient checks before creating a request. The enum is sent as its number, and
        /// the profile header is sent only when ProfileId has a value.
        /// </summary>
        private void AddHeaders()
        {
            AddHeader("X-BRIVOBEX-ClientName", Properties.ClientName);
            AddHeader("X-BRIVOBEX-ClientType", Convert.ToInt32(Properties.ClientType.Value).ToString());
            AddHeader("X-BRIVOBEX-ClientVersion", Properties.ClientVersion);
            AddHeader("X-BRIVOBEX-AppInstanceName", Properties.AppInstanceId);

            if (Properties.ProfileId.HasValue)
            {
                AddHeader("X-BRIVOBEX-ProfileId", Properties.ProfileId.Value.ToString());
            }
        }

        private void AddHeader(string key, string value)
        {
            // The indexer replaces any existing value instead of appending to it.
            _request.Headers[key] = value;
        }

        private void ThrowExceptionOnError(HttpWebResponse response)
        {
            IsSucccessStatusCode(response.StatusCode);
        }

        #region Utilities

        public TResponse Get<TResponse>()
        {
            // No body, so Send sets ContentLength to 0.
            return Send<TResponse>("GET", null);
        }

        public TResponse Post<TResponse>(object requestBody)
        {
            return Send<TResponse>("POST", requestBody);
        }

        /// <summary>
        /// When set and writable, a Stream result is copied into this stream and that same stream
        /// is returned; otherwise ParseResponse allocates a MemoryStream.
        /// </summary>
        public Stream WriteResponseStream { get; set; }

        /// <summary>
        /// Checks run in order. A 204 gives default, and a requested object type gives default
        /// without reading the body. byte[] throws NotImplementedException, and Stream copies the
        /// body. After that the response content type picks XML before JSON, and any other type
        /// throws NotSupportedException.
        /// </summary>
        public T ParseResponse<T>(HttpWebResponse response)
        {
            if (response.StatusCode == HttpStatusCode.NoContent)
            {
                return default(T);
            }

            if (typeof(T) == typeof(object))
            {
                return default(T);
            }

            if (typeof(T) == typeof(byte[]))
            {
                throw new NotImplementedException();
            }

            if (typeof(T) == typeof(Stream))
            {
                if (WriteResponseStream != null && WriteResponseStream.CanWrite)
                {
                    // The returned stream's position is wherever the copy ended.
                    response.GetResponseStream().CopyTo(WriteResponseStream);
                    return (T)(object)WriteResponseStream;
                }
                else
                {
                    var ms = new MemoryStream();
                    // CopyTo leaves the MemoryStream positioned at its end, so a caller must seek
                    // to 0 before reading.
                    response.GetResponseStream().CopyTo(ms);
                    return (T)(object)ms;
                }
            }

            if (IsXmlResponse(response))
            {
                return ParseXmlResponse<T>(response);
            }

            if (IsJsonResponse(response))
            {
                return ParseJsonResponse<T>(response, _responseJsonConverters);
            }

            throw new NotSupportedException();
        }

        private static T ParseXmlResponse<T>(HttpWebResponse response)
        {
            // The root element name and namespace in the response must match T's data contract for
            // ReadObject to succeed.
            var xmlSerializer = new DataContractSerializer(typeof(T));
            return (T)xmlSerializer.ReadObject(response.GetResponseStream());
        }

        private static T ParseJsonResponse<T>(HttpWebResponse response, params JsonConverter[] converters)
        {
            // Uses the converters passed to ReceivesJson, which are empty unless that method was
            // called with some.
            using (var sr = new StreamReader(response.GetResponseStream()))
            using (var jr = new JsonTextReader(sr))
            {
                var serializer = new JsonSerializer();
                if (converters != null)
                {
                    foreach (var converter in converters)
                    {
                        serializer.Converters.Add(converter);
                    }
                }
                return serializer.Deserialize<T>(jr);
            }
        }

        public static bool IsContentXml(string contentType)
        {
            // Plain case-sensitive substring tests: "application/problem+json" counts as JSON, but
            // "APPLICATION/JSON" does not, and a null content type throws.
            return contentType.IndexOf("xml") >= 0;
        }

        public static bool IsContentJson(string contentType)
        {
            return contentType.IndexOf("json") >= 0;
        }

        private static bool IsXmlResponse(HttpWebResponse response)
        {
            return IsContentXml(response.ContentType);
        }

        private static bool IsJsonResponse(HttpWebResponse response)
        {
            return IsContentJson(response.ContentType);
        }

        private static bool IsXmlRequest(HttpWebRequest request)
        {
            return IsContentXml(request.ContentType);
        }

        private static bool IsJsonRequest(HttpWebRequest request)
        {
            return IsContentJson(request.ContentType);
        }

        #endregion Utilities
    }
}
