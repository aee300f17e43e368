/*
 * Drives two legacy web clients through LegacyWebClientTests.Serve, which hands back the request
 * each client made. The test checks each request's path, method or JSON body. For the run-task
 * call it also checks the values read from the canned reply.
 */
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Desktop.WebClient.Legacy.Clients;
using Elvetix.Tests.WebClient;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class ManagementKioskRequestTests
    {
        [Fact]
        public void ManagementAndKioskRequestsPostToTheirRoutes()
        {
            bool started = false;
            string instanceId = null;
            // Serve takes the call to make, then the status, content type and reply bytes.
            // RunTask's result and out InstanceId come from the reply's Success and InstanceId.
            var seen = LegacyWebClientTests.Serve<IntraManagementServiceWebClient>(c => started = c.RunTask(3, 12, out instanceId),
                200, "application/json", LegacyWebClientTests.Utf8("{\"Success\":true,\"InstanceId\":\"run-7\"}"));
            Assert.Equal("/lapi/mc/RunTask/", seen.RequestedUri.AbsolutePath);
            Assert.Equal("{\"ProfileID\":3,\"TaskID\":12}", seen.Body);
            Assert.True(started);
            Assert.Equal("run-7", instanceId);

            // An empty reply body is enough here. The request sends the empty update array as
            // UpdateInfo and the flag as BIsCompleted.
            seen = LegacyWebClientTests.Serve<ElvetixKioskPrintAgentWebClient>(c => c.UpdatePrintQueue(new KioskPrintQueueUpdate[0], true),
                200, "application/json", new byte[0]);
            Assert.Equal("/lapi/kpa/UpdatePrintQueue/", seen.RequestedUri.AbsolutePath);
            Assert.Equal("POST", seen.Method);
            Assert.Equal("{\"UpdateInfo\":[],\"BIsCompleted\":true}", seen.Body);
        }
    }
}
