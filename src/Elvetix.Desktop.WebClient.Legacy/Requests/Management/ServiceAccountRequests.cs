/*
 * Reads and saves service accounts over lapi/mc. GetServiceAccounts and UpdateServiceAccounts move
 * whole account tables as DataSets using ReceivesXml and SendsXml. TestServiceAccount and
 * UpdateServiceAccount send a single ServiceAccountBase through SendsJson with a
 * ServiceAccountJsonConverter, so that converter writes the account object.
 */
using System.Data;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.Reporting;
using Elvetix.Contracts.Data.Password;
using Elvetix.Contracts.Data.ValueLists;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Data.RateEngine;
using Elvetix.Contracts.Scheduler;
using Elvetix.Contracts.Reporting;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Dtos;
using Elvetix.Core.Tasks;
using Elvetix.Core.Tasks.Converters;
using Elvetix.Core.ServiceAccounts;
using Elvetix.Desktop.Core.Dtos;
using Elvetix.Desktop.WebClient.Legacy.Requests;
using Elvetix.Import.Data;
using Elvetix.Import.Data.Steps;
using Newtonsoft.Json;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ServiceAccountRequests
    {
        public static DataSet GetServiceAccounts(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetServiceAccounts")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static bool TestServiceAccount(this LegacyWebClient client, ServiceAccountBase account, object testData)
        {
            // testData is typed object, so any shape is posted beside the account. The converter
            // is set only on the send side because the reply is a plain bool.
            return client
                .CreateRequest("lapi/mc/TestServiceAccount")
                .UseAuthorization()
                .SendsJson(new ServiceAccountJsonConverter())
                .Post<bool>(new
                {
                    Account = account,
                    TestData = testData,
                });
        }

        public static int UpdateServiceAccount(this LegacyWebClient client, int profileId, ServiceAccountBase serviceAccount)
        {
            // Returns the server's int for the saved account; the account goes in the body with
            // profileId as ProfileID and ServiceAccount.
            return client
                .CreateRequest("lapi/mc/UpdateServiceAccount")
                .UseAuthorization()
                .SendsJson(new ServiceAccountJsonConverter())
                .Post<int>(new
                {
                    ProfileID = profileId,
                    ServiceAccount = serviceAccount,
                });
        }

        public static void UpdateServiceAccounts(this LegacyWebClient client, DataSet dsServiceAccounts)
        {
            // The DataSet is the whole body, and the reply is read as object and discarded.
            client
                .CreateRequest("lapi/mc/UpdateServiceAccounts")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(dsServiceAccounts);
        }
    }
}
