/*
 * Runs the desktop web client's login, asset processing, search and read-back calls against a
 * freshly started server. xUnit creates a new class instance for each test, so every test gets its
 * own server, which Dispose stops. After login, the session id is set as the access token for the
 * calls that follow.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Search;
using Elvetix.Core;
using Elvetix.Desktop.WebClient;
using Elvetix.Desktop.WebClient.Legacy;
using Elvetix.Desktop.WebClient.Legacy.Clients;
using ElriNor.StandinServer;
using Xunit;

namespace Elvetix.Tests.Server
{
    // The desktop program's web client (Elvetix.Desktop.WebClient.Legacy) against the stand-in server, started here on a free
    // local port with its HTTPS certificate set up by start-server.sh --certs.
    public class StandinServerTests : IDisposable
    {
        readonly StandinServer _server;

        public StandinServerTests()
        {
            // Binding to port 0 lets the operating system choose a free loopback port. The probe
            // is stopped at once so the server can bind that port.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            _server = StandinServer.Start(port);
        }

        public void Dispose()
        {
            _server.Stop();
        }

        ElvetixDesktopWebClient Client(string user, string password)
        {
            var client = new ElvetixDesktopWebClient();
            // Each client gets its own request properties with the server's base URL and IntraAuth
            // credentials. Only the user and password vary between calls.
            client.Properties = new IntraRequestProperties
            {
                ServerUrl = _server.BaseUrl, ClientName = "TESTPC", ClientType = ZenneRixClientType.Desktop, ClientVersion = "1.0",
                AppInstanceId = "ElriNor", AuthType = AuthenticationType.IntraAuth, Username = user, Password = password
            };
            return client;
        }

        [Fact]
        public void LoginAcceptsTheRightPasswordAndRefusesAWrongOne()
        {
            var principal = Client("clerk", "clerk1").AuthenticateUser(new ZenneRixClientInfo { ClientType = ZenneRixClientType.Desktop });
            Assert.True(principal.Identity.IsAuthenticated);
            Assert.False(string.IsNullOrEmpty(principal.ZenneRixUserIdentity.SessionId));

            // A wrong password raises an exception that carries the InvalidCredentials reason and
            // the server's message text.
            var ex = Assert.Throws<IntraAuthenticationException>(() => Client("clerk", "wrong").AuthenticateUser(new ZenneRixClientInfo()));
            Assert.Equal(Elvetix.Contracts.Data.Security.IntraAuthenticationStatus.InvalidCredentials, ex.AuthenticationFailureReason);
            Assert.Equal("Invalid Username or password", ex.Message);
        }

        [Fact]
        public void SubmittedItemIsFoundBySearchAndReadBack()
        {
            var client = Client("clerk", "clerk1");
            // The session id returned by login becomes the access token sent by the asset and
            // search calls below.
            client.Properties.AccessToken = client.AuthenticateUser(new ZenneRixClientInfo()).ZenneRixUserIdentity.SessionId;
            // A fresh manifest id ties the single history entry checked at the end to this run.
            var manifestId = Guid.NewGuid().ToString();

            // The asset id must be unknown to the server here, so the processed asset reports
            // IsExisting as false.
            var processed = client.ProcessNewAsset(new ProcessAssetInput("TEST-0001") { ManifestId = manifestId, ProcessType = "Receive" }).ProcessedAsset;
            Assert.False(processed.Properties.IsExisting);
            processed.Status = "Received";
            processed.DestinationID = "1001";
            client.UpdateAsset(processed);
            client.AfterSubmitManifest(new AfterManifestSubmitInputData { ManifestId = manifestId });

            var results = client.PerformSearch(new GeneralSearchCriteria { AssetId = "TEST-0001", Options = new SearchOptions() }, Guid.NewGuid().ToString());
            var row = Assert.Single(results.Tables[0].Rows.Cast<System.Data.DataRow>());
            Assert.Equal("Received", row["Status"]);
            // The server resolves destination id 1001 into a display name in the search row.
            Assert.Equal("Ada Lovelace", row["DestinationName"]);

            var asset = client.GetExistingAsset("TEST-0001", -1);
            Assert.Equal("TEST-0001", asset.AssetID);
            Assert.Equal("Received", asset.Status);
            // The history holds exactly one entry, carrying the manifest id submitted above.
            Assert.Equal(manifestId, Assert.Single(asset.History).ManifestID);
        }
    }
}
