// Stand-in for the ElriNor server (not in the repo): HTTPS on localhost through HttpListener,
// serving the lapi/login, lapi/dc and api routes the desktop client calls, over in-memory state
// seeded from seed.json. JSON bodies go through Newtonsoft, DataSet and ElriNorData through
// DataContractSerializer, as the client's LegacyWebRequest expects.
using Elvetix.Contracts.Data.Security;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Runtime.Serialization;
using System.Text;
using System.Threading;

namespace ElriNor.StandinServer
{
    /// <summary>One request as a handler sees it.</summary>
    public class Call
    {
        public HttpListenerRequest Request;
        public string Route;
        public string Rest;
        public byte[] Body;
        public Session Session;
        public StandinServer Server;

        public string BodyText { get { return Encoding.UTF8.GetString(Body); } }
        public JToken Json { get { return Body.Length == 0 ? JValue.CreateNull() : JToken.Parse(BodyText); } }
        public T Arg<T>(params JsonConverter[] converters) { return Json.ToObject<T>(Serializer(converters)); }
        public T Arg<T>(string name, params JsonConverter[] converters)
        {
            var token = Json[name];
            return token == null ? default(T) : token.ToObject<T>(Serializer(converters));
        }
        public T Xml<T>() { return (T)new DataContractSerializer(typeof(T)).ReadObject(new MemoryStream(Body)); }
        public string Header(string name) { return Request.Headers[name]; }

        public static JsonSerializer Serializer(params JsonConverter[] converters)
        {
            var s = new JsonSerializer { NullValueHandling = NullValueHandling.Include };
            foreach (var c in converters) s.Converters.Add(c);
            return s;
        }
    }

    /// <summary>What a handler answers: status, content type and body.</summary>
    public class Reply
    {
        public int Status = 200;
        public string ContentType = "application/json; charset=utf-8";
        public byte[] Body = new byte[0];

        public static Reply Json(object value, params JsonConverter[] converters)
        {
            var sw = new StringWriter();
            Call.Serializer(converters).Serialize(sw, value);
            return new Reply { Body = Encoding.UTF8.GetBytes(sw.ToString()) };
        }
        public static Reply Xml(object value)
        {
            var ms = new MemoryStream();
            new DataContractSerializer(value.GetType()).WriteObject(ms, value);
            return new Reply { ContentType = "application/xml; charset=utf-8", Body = ms.ToArray() };
        }
        public static Reply Empty() { return new Reply(); }
        public static Reply Bytes(byte[] data, string contentType) { return new Reply { ContentType = contentType, Body = data }; }
        public static Reply Html(string html) { return new Reply { ContentType = "text/html; charset=utf-8", Body = Encoding.UTF8.GetBytes(html) }; }
        public static Reply Error(int status, string message, int? code = null)
        {
            var body = new Dictionary<string, object> { { "Message", message } };
            if (code.HasValue) body.Add("Code", code.Value);
            var r = Json(body);
            r.Status = status;
            return r;
        }
    }

    /// <summary>A signed-in user: issued at Basic login, carried afterwards as Bearer.</summary>
    public class Session
    {
        public string Id;
        public SeedUser User;
        public string ClientName;
    }

    /// <summary>Thrown by handlers for a refused request; becomes a JSON error reply.</summary>
    public class RequestException : Exception
    {
        public int Status;
        public int? Code;
        public RequestException(int status, string message, int? code = null) : base(message) { Status = status; Code = code; }
    }

    public partial class StandinServer
    {
        HttpListener _listener;
        Thread _thread;
        readonly Dictionary<string, Func<Call, Reply>> _routes = new Dictionary<string, Func<Call, Reply>>(StringComparer.OrdinalIgnoreCase);
        readonly HashSet<string> _anonymous = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        public int Port { get; private set; }
        public Store Store { get; private set; }
        public string BaseUrl { get { return "https://localhost:" + Port + "/"; } }
        public TextWriter Log { get; set; } = Console.Out;

        public StandinServer(int port, string seedPath = null)
        {
            Port = port;
            Store = Store.Load(seedPath ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json"), this);
            RegisterRoutes();
        }

        /// <summary>Makes the certificates for the port (start-server.sh --certs) and starts listening.</summary>
        public static StandinServer Start(int port, string seedPath = null)
        {
            SetupCertificate(port);
            var server = new StandinServer(port, seedPath);
            server.Start();
            return server;
        }

        public static void SetupCertificate(int port)
        {
            var script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "start-server.sh");
            var psi = new ProcessStartInfo("bash", "\"" + script + "\" --certs " + port) { UseShellExecute = false };
            using (var p = Process.Start(psi))
            {
                p.WaitForExit();
                if (p.ExitCode != 0) throw new InvalidOperationException("Certificate setup failed: " + script);
            }
        }

        public void Start()
        {
            _listener = new HttpListener();
            _listener.Prefixes.Add(BaseUrl);
            _listener.Start();
            _thread = new Thread(Loop) { IsBackground = true, Name = "StandinServer" };
            _thread.Start();
            Log.WriteLine("Stand-in server listening on " + BaseUrl);
        }

        public void Stop()
        {
            if (_listener == null) return;
            _listener.Stop();
            _listener.Close();
            _listener = null;
        }

        void Loop()
        {
            while (_listener != null && _listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); }
                catch (Exception) { break; }
                ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
            }
        }

        void Route(string path, Func<Call, Reply> handler, bool anonymous = false)
        {
            _routes[path] = handler;
            if (anonymous) _anonymous.Add(path);
        }

        void Handle(HttpListenerContext ctx)
        {
            var req = ctx.Request;
            var path = req.Url.AbsolutePath.Trim('/');
            Reply reply;
            try
            {
                var call = new Call { Request = req, Server = this };
                using (var ms = new MemoryStream())
                {
                    req.InputStream.CopyTo(ms);
                    call.Body = ms.ToArray();
                }
                // The longest registered prefix wins, so api/AssetFiles/Download/{guid} finds its route.
                var route = path;
                while (route.Length > 0 && !_routes.ContainsKey(route))
                {
                    var cut = route.LastIndexOf('/');
                    route = cut < 0 ? "" : route.Substring(0, cut);
                }
                if (route.Length == 0)
                {
                    Log.WriteLine("404 {0} {1}", req.HttpMethod, req.Url.PathAndQuery);
                    reply = Reply.Error(404, "No such route: " + path);
                }
                else
                {
                    call.Route = route;
                    call.Rest = path.Substring(route.Length).Trim('/');
                    if (!_anonymous.Contains(route)) call.Session = Authenticate(call, route);
                    lock (Store) reply = _routes[route](call);
                    Log.WriteLine("{0} {1} {2}", reply.Status, req.HttpMethod, path);
                }
            }
            catch (RequestException ex)
            {
                Log.WriteLine("{0} {1} {2}: {3}", ex.Status, req.HttpMethod, path, ex.Message);
                reply = Reply.Error(ex.Status, ex.Message, ex.Code);
            }
            catch (Exception ex)
            {
                Log.WriteLine("500 {0} {1}: {2}", req.HttpMethod, path, ex);
                reply = Reply.Error(500, ex.Message);
            }
            try
            {
                ctx.Response.StatusCode = reply.Status;
                ctx.Response.ContentType = reply.ContentType;
                ctx.Response.ContentLength64 = reply.Body.Length;
                ctx.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length);
                ctx.Response.Close();
            }
            catch (Exception ex)
            {
                Log.WriteLine("Reply failed: " + ex.Message);
            }
        }

        /// <summary>
        /// Bearer names a session; Basic is checked against the users. A refusal is a 401 whose JSON
        /// carries Message and Code (an IntraAuthenticationStatus), as the web clients read it.
        /// </summary>
        Session Authenticate(Call call, string route)
        {
            var auth = call.Header("X-BRIVOBEX-Authorization") ?? "";
            if (auth.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase))
            {
                Session session;
                lock (Store)
                {
                    if (Store.Sessions.TryGetValue(auth.Substring(7).Trim(), out session)) return session;
                }
                throw new RequestException(401, "The session is not valid. Please log in again.", (int)IntraAuthenticationStatus.InvalidSession);
            }
            if (auth.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
            {
                var pair = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6).Trim()));
                var colon = pair.IndexOf(':');
                var name = colon < 0 ? pair : pair.Substring(0, colon);
                var password = colon < 0 ? "" : pair.Substring(colon + 1);
                lock (Store)
                {
                    var user = Store.FindUser(name);
                    if (user == null || user.Password != password)
                        throw new RequestException(401, "Invalid Username or password", (int)IntraAuthenticationStatus.InvalidPassword);
                    return new Session { User = user, ClientName = call.Header("X-BRIVOBEX-ClientName") };
                }
            }
            throw new RequestException(401, "Authorization required", (int)IntraAuthenticationStatus.ClientNotAuthenticated);
        }

        public static void Main(string[] args)
        {
            int port = 8443;
            if (args.Length > 0) port = int.Parse(args[0]);
            var server = new StandinServer(port, args.Length > 1 ? args[1] : null);
            server.Start();
            Console.WriteLine("Users: " + string.Join(", ", server.Store.Seed.Users.ConvertAll(u => u.UserName)) + ". Ctrl+C stops.");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
