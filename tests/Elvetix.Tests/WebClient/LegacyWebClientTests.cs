/*
 * Tests that the legacy web client builds requests with the expected URL, method, content type,
 * body and identification headers, and turns replies into results or errors. Serve picks a free
 * port, registers an https prefix for it and starts an HttpListener with one server thread. That
 * thread records the single request it receives and answers with the given status, content type
 * and bytes. A client with fixed properties then runs the test's call on the calling thread. After
 * the thread is joined, the recorded request and the https URI the client asked for are returned
 * for the assertions.
 */
using System;
using System.Data;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Serialization;
using System.Text;
using System.Threading;
using Elvetix.Core;
using Elvetix.Desktop.WebClient;
using Elvetix.Desktop.WebClient.Legacy;
using Elvetix.Desktop.WebClient.Legacy.Clients;
using Xunit;

namespace Elvetix.Tests.WebClient
{
    /// <summary>
    /// The web client against a local HttpListener. The client always asks for https; the test
    /// registers its https prefix for this port, records the https address asked for and sends the
    /// request on over plain http.
    /// </summary>
    public class LegacyWebClientTests
    {
        /// <summary>
        /// Filled by the server thread, except RequestedUri, which Serve copies from the prefix
        /// creator once the call is done.
        /// </summary>
        internal class SeenRequest
        {
            public Uri RequestedUri;
            public string Method, ContentType, Body;
            public WebHeaderCollection Headers;
        }

        /// <summary>
        /// Keeps host, port and path and changes only the scheme; Requested holds the last URI
        /// passed in.
        /// </summary>
        private class HttpsToHttp : IWebRequestCreate
        {
            public Uri Requested;
            public WebRequest Create(Uri uri)
            {
                Requested = uri;
                return WebRequest.CreateDefault(new UriBuilder(uri) { Scheme = "http" }.Uri);
            }
        }

        /// <summary>
        /// Binding to port 0 lets the system pick an unused port, and the listener is stopped at
        /// once so the HttpListener can take that port.
        /// </summary>
        private static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        /// <summary>
        /// Serves one request with the given reply and returns what the client sent.
        /// </summary>
        private static SeenRequest Serve(Action<ElvetixDesktopWebClient> call, int status, string contentType, byte[] reply)
            => Serve<ElvetixDesktopWebClient>(call, status, contentType, reply);

        /// <summary>
        /// The same for any of the web clients (desktop, management, kiosk print agent).
        /// </summary>
        internal static SeenRequest Serve<T>(Action<T> call, int status, string contentType, byte[] reply) where T : ElvetixWebClientBase, new()
        {
            int port = FreePort();
            var creator = new HttpsToHttp();
            // The prefix includes the port, so each Serve call registers its own prefix.
            WebRequest.RegisterPrefix("https://localhost:" + port + "/", creator);
            var listener = new HttpListener();
            listener.Prefixes.Add("http://localhost:" + port + "/");
            listener.Start();
            var seen = new SeenRequest();
            // Handles exactly one request: GetContext blocks until the client connects, and the
            // thread ends once the reply is closed.
            var server = new Thread(() =>
            {
                var ctx = listener.GetContext();
                seen.Method = ctx.Request.HttpMethod;
                seen.ContentType = ctx.Request.ContentType;
                // The collection initializer adds every request header, which allows name lookups
                // such as Headers["Accept"].
                seen.Headers = new WebHeaderCollection { ctx.Request.Headers };
                seen.Body = new StreamReader(ctx.Request.InputStream).ReadToEnd();
                ctx.Response.StatusCode = status;
                if (contentType != null) ctx.Response.ContentType = contentType;
                // The length is set before the body is written, so the reply carries an exact
                // Content-Length, zero for the empty arrays several tests use.
                ctx.Response.ContentLength64 = reply.Length;
                ctx.Response.OutputStream.Write(reply, 0, reply.Length);
                ctx.Response.Close();
            });
            server.Start();
            try
            {
                // These values are the ones the header assertions expect, such as ProfileId 3
                // arriving as the header "3".
                var client = new T
                {
                    Properties = new IntraRequestProperties
                    {
                        ServerUrl = "http://localhost:" + port,
                        ClientName = "STATION1",
                        ClientType = ZenneRixClientType.Desktop,
                        ClientVersion = "4.7.0.7",
                        AppInstanceId = "/opt/elrinor",
                        ProfileId = 3,
                        Username = "admin",
                        Password = "pw",
                        AuthType = AuthenticationType.IntraAuth,
                    }
                };
                call(client);
            }
            finally
            {
                // Waits at most 10 seconds for the server thread before closing the listener, so a
                // call that never reaches the server cannot stall the test indefinitely.
                server.Join(10000);
                listener.Close();
            }
            // The creator sees the URI only when the client makes its request, so it is read after
            // the call.
            seen.RequestedUri = creator.Requested;
            return seen;
        }

        internal static byte[] Utf8(string s) => Encoding.UTF8.GetBytes(s);

        /// <summary>
        /// One table with one row; one test sends this set, and the same set, serialized, serves as
        /// a reply.
        /// </summary>
        private static DataSet Layouts()
        {
            var ds = new DataSet("Layouts");
            var t = ds.Tables.Add("ScreenLayouts");
            t.Columns.Add("LayoutID", typeof(int));
            t.Columns.Add("Name", typeof(string));
            t.Rows.Add(7, "Receive");
            return ds;
        }

        [Fact]
        public void JsonRequestCarriesHeadersHttpsUrlAndBodyAndReadsJsonReply()
        {
            bool added = false;
            // The reply body "true" is parsed into the method's bool result.
            var seen = Serve(c => added = c.AddCustomCarrier("ACME", "Acme Freight"), 200, "application/json; charset=utf-8", Utf8("true"));

            Assert.True(added);
            Assert.Equal("https", seen.RequestedUri.Scheme);
            Assert.Equal("/lapi/dc/AddCustomCarrier/", seen.RequestedUri.AbsolutePath);
            Assert.Equal("POST", seen.Method);
            // The request content type carries no charset parameter.
            Assert.Equal("application/json", seen.ContentType);
            Assert.Equal("{\"carrierCode\":\"ACME\",\"carrierName\":\"Acme Freight\"}", seen.Body);
            Assert.Equal("STATION1", seen.Headers["X-BRIVOBEX-ClientName"]);
            // The client type goes out as a number, 0 for Desktop.
            Assert.Equal("0", seen.Headers["X-BRIVOBEX-ClientType"]);
            Assert.Equal("4.7.0.7", seen.Headers["X-BRIVOBEX-ClientVersion"]);
            Assert.Equal("/opt/elrinor", seen.Headers["X-BRIVOBEX-AppInstanceName"]);
            Assert.Equal("3", seen.Headers["X-BRIVOBEX-ProfileId"]);
            // The credential header is Basic auth: base64 of the UTF-8 bytes of username, colon
            // and password.
            Assert.Equal("Basic " + Convert.ToBase64String(Utf8("admin:pw")), seen.Headers["X-BRIVOBEX-Authorization"]);
        }

        [Fact]
        public void DataSetGoesOutAsXmlAndComesBackFromXmlReply()
        {
            // The DataSet is sent as XML written by DataContractSerializer, so the test reads it
            // back the same way; the empty reply is ignored.
            var seen = Serve(c => c.UpdateScreenLayouts(Layouts()), 200, "application/json", new byte[0]);
            Assert.Equal("application/xml", seen.ContentType);
            var sent = (DataSet)new DataContractSerializer(typeof(DataSet)).ReadObject(new MemoryStream(Utf8(seen.Body)));
            Assert.Equal("Receive", sent.Tables["ScreenLayouts"].Rows[0]["Name"]);

            var xml = new MemoryStream();
            new DataContractSerializer(typeof(DataSet)).WriteObject(xml, Layouts());
            DataSet received = null;
            // For a DataSet result, the client asks for XML through the Accept header and
            // deserializes the reply body.
            seen = Serve(c => received = c.GetScreenLayouts(), 200, "application/xml; charset=utf-8", xml.ToArray());
            Assert.Equal("application/xml", seen.Headers["Accept"]);
            Assert.Equal(7, received.Tables["ScreenLayouts"].Rows[0]["LayoutID"]);
        }

        [Fact]
        public void EmptyRepliesGiveDefaultsAndErrorReplyCarriesItsMessage()
        {
            int updated = -1;
            // A 204 reply with no content type and no body yields 0, the default int, and the null
            // argument is accepted.
            Serve(c => updated = c.UpdateLabel(null), 204, null, new byte[0]);
            Assert.Equal(0, updated);

            var seen = Serve(c => c.BulkUpdateStatuses(new[] { "A1", "A2" }, "Delivered"), 200, "application/json", new byte[0]);
            // Unlike the carrier body, these property names are not the camelCase parameter names.
            Assert.Equal("{\"AssetIds\":[\"A1\",\"A2\"],\"New_Status\":\"Delivered\"}", seen.Body);

            WebException error = null;
            // The 400 status makes GetWebUrl throw a WebException. Assert.Throws catches it inside
            // the call, so Serve still finishes normally, and the extension method reads the
            // Message field of the JSON error body.
            Serve(c => error = Assert.Throws<WebException>(() => c.GetWebUrl()), 400, "application/json", Utf8("{\"Message\":\"Session expired\"}"));
            Assert.Equal("Session expired", error.GetProtocolErrorResponseMessage());
        }
    }
}
