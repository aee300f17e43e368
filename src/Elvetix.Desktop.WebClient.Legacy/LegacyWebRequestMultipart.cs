/*
 * Builds and sends one multipart/form-data POST with HttpWebRequest, then turns the response into
 * a caller-chosen type. Create sets up the request, callers chain UseAuthorization, AddContentPart
 * and the Receives* methods, and Send writes every part to the request stream before it reads the
 * response. The instance holds one HttpWebRequest and the ordered part list, and every builder
 * method changes that shared state. ParseResponse chooses how to read the body from the requested
 * type first and from the response Content-Type second.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.Serialization;
using System.Text;
using Elvetix.Desktop.WebClient;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;
using System.Xml;
using Newtonsoft.Json.Linq;

namespace Elvetix.Desktop.WebClient.Legacy
{
	public class LegacyWebRequestMultipart
	{
		/// <summary>
		/// Create replaces this value. It supplies the server URL, the timeout, the credentials and
		/// the client header values used by AddHeaders.
		/// </summary>
		public ElvetixRequestProperties Properties { get; set; } = ElvetixRequestProperties.Default;
		private HttpWebRequest _request;
		private JsonConverter[] _requestJsonConverters;
		/// <summary>
		/// Set by ReceivesJson and handed to ParseJsonResponse when a JSON response is
		/// deserialized.
		/// </summary>
		private JsonConverter[] _responseJsonConverters;

		/// <summary>
		/// Send writes the parts in the order AddContentPart received them.
		/// </summary>
		private List<ContentTypeBase> _contentParts = new List<ContentTypeBase>();

		private LegacyWebRequestMultipart()
		{
		}

		public static LegacyWebRequestMultipart Create(string path)
		{
			return Create(ElvetixRequestProperties.Default, path);
		}

		/// <summary>
		/// Combines the server URL, path and query into one Uri, creates the request, and applies
		/// the optional timeout before setting the JSON Accept default.
		/// </summary>
		public static LegacyWebRequestMultipart Create(ElvetixRequestProperties properties, string path, params QueryParameter[] queryParameters)
		{
			LegacyWebRequestMultipart req = new LegacyWebRequestMultipart();
			req.Properties = properties;

			Uri combinedUrl = LegacyWebRequestExtensions.CombineUrl(properties.ServerUrl, path, queryParameters);
			req._request = (HttpWebRequest)WebRequest.Create(combinedUrl);

			// The TimeSpan becomes whole milliseconds, so 30 seconds gives 30000.
			if (properties.Timeout != null)
				req._request.Timeout = (int)properties.Timeout.Value.TotalMilliseconds;


			// JSON is the default Accept with no converters, so callers only chain ReceivesXml or
			// ReceivesJson to override it.
			req.ReceivesJson();

			return req;
		}

		public int? ApiVersion { get; set; }
		public Exception LastError { get; set; }

		/// <summary>
		/// Changes only the Accept header and leaves any JSON converters in place.
		/// </summary>
		public LegacyWebRequestMultipart ReceivesXml()
		{
			_request.Accept = "application/xml";
			return this;
		}

		public LegacyWebRequestMultipart ReceivesJson(params JsonConverter[] converters)
		{
			_responseJsonConverters = converters;
			_request.Accept = "application/json";
			return this;
		}

		/// <summary>
		/// Picks one authentication scheme. A non-empty access token wins and returns at once, and
		/// otherwise Properties.AuthType decides.
		/// </summary>
		public LegacyWebRequestMultipart UseAuthorization()
		{

			if (!string.IsNullOrEmpty(Properties.AccessToken))
			{
				_request.Headers.Add("X-BRIVOBEX-Authorization", "Bearer " + Properties.AccessToken);
				return this;
			}

			switch (Properties.AuthType)
			{
				case AuthenticationType.ElvetixAuth:
					// Both values must be non-empty. If either is missing, no header is added and
					// UseDefaultCredentials is left as it was.
					if (!string.IsNullOrEmpty(Properties.Username) && !string.IsNullOrEmpty(Properties.Password))
					{
						string credString = Properties.Username + ":";
						credString += Properties.Password;
						// For example, user "u" with password "p" gives "u:p", which is sent as
						// "Basic dTpw".
						_request.Headers.Add("X-BRIVOBEX-Authorization", "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(credString)));
						_request.UseDefaultCredentials = false;
					}
					break;
				case AuthenticationType.Windows:
					_request.UseDefaultCredentials = true;
					break;
				// Any auth type other than the two handled here throws when no access token is
				// set.
				default:
					throw new NotSupportedException($"Authentication Type: {Properties.AuthType}");
			}

			return this;
		}

		public class ContentTypeBase
		{
			/// <summary>
			/// For StreamContent, this becomes the filename, unless Filename is set on the object.
			/// </summary>
			public string Name { get; set; }



			public string ContentType { get; set; }

			/// <summary>
			/// Keys ignore case, so "X-Id" and "x-id" are the same entry and the later value
			/// replaces the earlier one.
			/// </summary>
			public Dictionary<string, string> Headers { get; private set; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
		}

		public class StringContent : ContentTypeBase
		{
			public string Content { get; set; }
		}

		public class StreamContent : ContentTypeBase
		{
			public Stream Content { get; set; }
			public string Filename { get; set; }
		}

		/// <summary>
		/// A part without a Name is rejected here, before Send could write a nameless disposition.
		/// </summary>
		public LegacyWebRequestMultipart AddContentPart(ContentTypeBase content)
		{
			if (content == null)
				throw new ArgumentNullException("content");
			if (string.IsNullOrEmpty(content.Name))
				throw new ArgumentNullException("Name", "You mus specify the name of this content part.");
			_contentParts.Add(content);
			return this;
		}

		public TResponse Send<TResponse>()
		{
			LastError = null;
			_request.Method = "POST";
			AddHeaders();

			// The "N" format gives 32 hex digits with no hyphens, so the boundary is ten dashes
			// plus 32 hex characters.
			string boundary = string.Format("----------{0:N}", Guid.NewGuid());

			_request.ContentType = "multipart/form-data; boundary=" + boundary;

			var encoding = Encoding.UTF8;

			HttpWebResponse response = null;
			using (Stream stream = _request.GetRequestStream())
			{
				// Every part after the first gets a CRLF before its delimiter, so the parts are
				// separated without a leading blank line.
				bool doNewLineAtStart = false;
				foreach (var part in this._contentParts)
				{
					if (doNewLineAtStart)
					{
						stream.Write(encoding.GetBytes("\r\n"), 0, encoding.GetByteCount("\r\n"));
					}
					doNewLineAtStart = true;
					if (part is StreamContent)
					{
						StreamContent scontent = (StreamContent)part;
						// The filename falls back to Name when Filename is null, and the content
						// type falls back to application/octet-stream when ContentType is null.
						string headerContent = string.Format("--{0}\r\nContent-Disposition: form-data; name=\"{1}\"; filename=\"{2}\"\r\nContent-Type: {3}\r\n"
							, boundary
							, part.Name
							, scontent.Filename != null ? scontent.Filename : scontent.Name
							, scontent.ContentType != null ? scontent.ContentType : "application/octet-stream");
						foreach (var kv in part.Headers)
						{
							headerContent += kv.Key + ": " + kv.Value + "\r\n";
						}
						headerContent += "\r\n";
						byte[] headerBytes = encoding.GetBytes(headerContent);
						stream.Write(headerBytes, 0, headerBytes.Length);
						// Copies from the source stream's current position to its end, and leaves
						// that stream open.
						scontent.Content.CopyTo(stream);
					}
					else if (part is StringContent)
					{
						StringContent scontent = (StringContent)part;
						// Writes the disposition line, any custom Headers lines, a blank line and
						// the text, all as one UTF-8 buffer.
						string headerContent = string.Format("--{0}\r\nContent-Disposition: form-data; name=\"{1}\"\r\n"
							, boundary // 0
							, part.Name); // 1
						foreach (var kv in part.Headers)
						{
							headerContent += kv.Key + ": " + kv.Value + "\r\n";
						}
						headerContent += "\r\n";
						headerContent += scontent.Content;
						byte[] headerBytes = encoding.GetBytes(headerContent);
						stream.Write(headerBytes, 0, headerBytes.Length);
					}
					else
					{
						// Any earlier parts are already in the request stream when this throws.
						throw new ArgumentException("Unrecognized Content Type: " + part.GetType().Name);
					}
				}
				// The final delimiter ends with "--" after the boundary and closes the body.
				string closingBoundary = "\r\n--" + boundary + "--\r\n";
				byte[] closingBoundaryBytes = encoding.GetBytes(closingBoundary);
				stream.Write(closingBoundaryBytes, 0, closingBoundaryBytes.Length);
			}

			try
			{
				// The using block above has already closed the request stream before the response
				// is requested.
				response = (HttpWebResponse)_request.GetResponse();
			}
			catch (WebException ex)
			{
				// LastError records the WebException, and the exception is then rethrown. Other
				// exception types leave LastError null.
				LastError = ex;
				string url = _request.RequestUri.ToString();
				var status = ex.Status;
				if (ex.Response is HttpWebResponse)
				{
					var httpStatus = ((HttpWebResponse)ex.Response).StatusCode;
				}
				throw;
			}

			ThrowExceptionOnError(response);

			return ParseResponse<TResponse>(response);
		}








		/// <summary>
		/// Disposing the StreamWriter also closes requestStream, so nothing can be written to it
		/// after this returns.
		/// </summary>
		private void WriteJsonRequestBody(Stream requestStream, object value)
		{
			using (var textWriter = new StreamWriter(requestStream))
			{
				using (var jsonWriter = new JsonTextWriter(textWriter))
				{
					var serializer = new JsonSerializer();
					if (_requestJsonConverters != null)
					{
						foreach (var jsoncv in _requestJsonConverters)
							serializer.Converters.Add(jsoncv);
					}
					serializer.NullValueHandling = NullValueHandling.Include;

					serializer.Serialize(jsonWriter, value);
				}
			}
		}

		/// <summary>
		/// value must not be null, because its runtime type picks the path. Ordinary types are
		/// written whole by DataContractSerializer.
		/// </summary>
		public static void WriteXmlRequestBody(Stream requestStream, object value)
		{
			if (!IsAnonymousType(value.GetType()))
			{
				var serializer = new DataContractSerializer(value.GetType());
				serializer.WriteObject(requestStream, value);
				return;
			}
			// An Anonymous Type can contain any number of named arguments
			var properties = value.GetType().GetProperties();
			string rootElementName = "parameters";
			var xws = new XmlWriterSettings() { Indent = false, Encoding = Encoding.UTF8 };
			using (var xw = XmlWriter.Create(requestStream, xws))
			{
				xw.WriteStartDocument();
				xw.WriteStartElement(rootElementName);
				foreach (var item in properties)
				{
					xw.WriteStartElement(item.Name);
					var v = item.GetValue(value, null);
					// A null property value leaves its element empty.
					if (v != null)
					{
						var serializer = new DataContractSerializer(v.GetType());
						serializer.WriteObject(xw, v);
					}
					xw.WriteEndElement();
				}
				xw.WriteEndElement();
				xw.WriteEndDocument();
			}
		}

		/// <summary>
		/// Both checks must pass: the type carries CompilerGeneratedAttribute and its full name
		/// contains "AnonymousType".
		/// </summary>
		public static bool IsAnonymousType(Type type)
		{
			bool hasCompilerGeneratedAttribute = type.GetCustomAttributes(
				typeof(System.Runtime.CompilerServices.CompilerGeneratedAttribute), false).Count() > 0;

			bool nameContainsAnonymousType = type.FullName.Contains("AnonymousType");

			return hasCompilerGeneratedAttribute && nameContainsAnonymousType;
		}

		/// <summary>
		/// Only 200 and 201 count as success. Codes such as 204 do not.
		/// </summary>
		private static bool IsSucccessStatusCode(HttpStatusCode statusCode)
		{
			return (statusCode == HttpStatusCode.OK || statusCode == HttpStatusCode.Created);
		}

		private void AddHeaders()
		{
			AddHeader("X-BRIVOBEX-ClientName", Properties.ClientName);
			// ClientType must have a value, because .Value throws when it is null.
			AddHeader("X-BRIVOBEX-ClientType", Convert.ToInt32(Properties.ClientType.Value).ToString());
			AddHeader("X-BRIVOBEX-ClientVersion", Properties.ClientVersion);
			AddHeader("X-BRIVOBEX-AppInstanceName", Properties.AppInstanceId);
			if (Properties.ProfileId != null)
				AddHeader("X-BRIVOBEX-ProfileId", Properties.ProfileId.Value.ToString());
		}

		/// <summary>
		/// The indexer replaces an existing header of the same name, unlike the Headers.Add calls
		/// in UseAuthorization.
		/// </summary>
		private void AddHeader(string key, string value)
		{
			_request.Headers[key] = value;
		}

		private void ThrowExceptionOnError(HttpWebResponse response)
		{
			bool isSuccess = IsSucccessStatusCode(response.StatusCode);
		}

		/// <summary>
		/// The requested type is checked first. object closes the response and returns default,
		/// string reads the whole body, byte[] throws, and Stream hands back the live response
		/// stream, which the caller must then dispose.
		/// </summary>
		public T ParseResponse<T>(HttpWebResponse response)
		{
			if (typeof(T) == typeof(object))
			{
				response.Close();
				return default(T);
			}
			if (typeof(T) == typeof(string))
			{
				using (var streamReader = new StreamReader(response.GetResponseStream()))
				{
					return (T)(object)streamReader.ReadToEnd();
				}
			}
			if (typeof(T) == typeof(byte[]))
				throw new NotSupportedException();
			if (typeof(T) == typeof(Stream))
				return (T)(object)response.GetResponseStream();

			// XML is checked before JSON, so a content type containing both substrings is parsed
			// as XML.
			if (IsXmlResponse(response))
			{
				return ParseXmlResponse<T>(response);
			}
			else if (IsJsonResponse(response))
			{
				return ParseJsonResponse<T>(response, _responseJsonConverters);
			}
			// Reached when the content type contains neither "xml" nor "json".
			throw new NotSupportedException();
		}

		private static T ParseXmlResponse<T>(HttpWebResponse response)
		{
			var serializer = new DataContractSerializer(typeof(T));
			using (var responseStream = response.GetResponseStream())
			{
				return (T)serializer.ReadObject(responseStream);
			}
		}

		private static T ParseJsonResponse<T>(HttpWebResponse response, params JsonConverter[] converters)
		{
			using (var streamReader = new StreamReader(response.GetResponseStream()))
			using (var jsonReader = new JsonTextReader(streamReader))
			{
				var serializer = new JsonSerializer();
				if (converters != null)
				{
					foreach (var conv in converters)
						serializer.Converters.Add(conv);
				}
				return serializer.Deserialize<T>(jsonReader);
			}
		}

		/// <summary>
		/// This is a case-sensitive substring test, so "text/xml" matches and "TEXT/XML" does not.
		/// </summary>
		public static bool IsContentXml(string contentType)
		{
			return (contentType.IndexOf("xml") >= 0);
		}

		public static bool IsContentJson(string contentType)
		{
			return (contentType.IndexOf("json") >= 0);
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
	}
}
