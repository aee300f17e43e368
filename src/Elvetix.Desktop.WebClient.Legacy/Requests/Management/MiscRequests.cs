/*
 * Groups assorted authorized calls: server information, asset scan counts, value lists, ad hoc
 * queries and their cancellation, web and security settings, application errors, and the earliest
 * asset date. Most methods are one chained request. GetApplicationErrors instead keeps its request
 * object so it can read response headers after Post and fill a caller-supplied total for paging.
 * Calls that return a DataSet or QueryResults chain ReceivesXml, and the DataSet writes chain
 * SendsXml.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Elvetix.Contracts;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Query;
using Elvetix.Contracts.Data.Stats;
using Elvetix.Core;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class MiscRequests
    {
        public static ZenneRixServerInformation GetServerInformation(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/GetServerInformation")
                .UseAuthorization()
                .Post<ZenneRixServerInformation>(null);
        }

        /// <summary>
        /// The parameters object is the whole body, and the counts come back as a DataSet.
        /// </summary>
        public static DataSet GetAssetScanCountStats(this LegacyWebClient client, AssetCountParameters parameters)
        {
            return client.CreateRequest("lapi/mc/GetAssetScanCountStats")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(parameters);
        }

        /// <summary>
        /// paramValue is typed object and goes out as ParamValue next to the profile ID and list
        /// type. Its written form depends on how Post handles its runtime type.
        /// </summary>
        public static ElvetixValueListItem[] GetElvetixListValues(this LegacyWebClient client,
            int profileId,
            ElvetixValueListType listType,
            object paramValue)
        {
            return client.CreateRequest("lapi/mc/GetElvetixListValues")
                .UseAuthorization()
                .Post<ElvetixValueListItem[]>(new {ProfileId = profileId, ListType = listType, ParamValue = paramValue});
        }

        /// <summary>
        /// Takes a query ID string, the same kind of value GetQueryResults sends as QueryId, and
        /// posts it as the bare body. The result is the call's boolean.
        /// </summary>
        public static bool CancelQueryResults(
            this LegacyWebClient client,
            string queryId)
        {
            return client.CreateRequest("lapi/mc/CancelQueryResults")
                .UseAuthorization()
                .Post<bool>(queryId);
        }

        /// <summary>
        /// The profile ID and the query text travel together, and the column names come back as a
        /// DataSet.
        /// </summary>
        public static DataSet GetQueryColumnNames(
            this LegacyWebClient client,
            int profileId,
            string query)
        {
            return client.CreateRequest("lapi/mc/GetQueryColumnNames")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new {ProfileId = profileId, Query = query});
        }

        /// <summary>
        /// All four arguments go into one body. maxRecords has no local check, so zero or a
        /// negative value reaches the server as given. The inputParameters dictionary is sent as
        /// InputParameters, and queryId is sent as QueryId.
        /// </summary>
        public static QueryResults GetQueryResults(
            this LegacyWebClient client,
            string query,
            int maxRecords,
            Dictionary<string, object> inputParameters,
            string queryId)
        {
            return client.CreateRequest("lapi/mc/GetQueryResults")
                .UseAuthorization()
                .ReceivesXml()
                .Post<QueryResults>(
                    new {Query = query, MaxRecords = maxRecords, InputParameters = inputParameters, QueryId = queryId});
        }

        /// <summary>
        /// Returns the string the call yields for the given profile, query and template. No XML
        /// step is chained.
        /// </summary>
        public static string ProcessQueryResultsTemplate(
            this LegacyWebClient client,
            int profileId,
            string query,
            string template)
        {
            return client.CreateRequest("lapi/mc/ProcessQueryResultsTemplate")
                .UseAuthorization()
                .Post<string>(new {ProfileId = profileId, Query = query, Template = template});
        }

        public static DataSet GetWebConfig(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetWebConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// The whole DataSet is the body, with SendsXml chained. The result is the call's boolean.
        /// </summary>
        public static bool UpdateWebConfig(this LegacyWebClient client, DataSet dt)
        {
            return client.CreateRequest("lapi/mc/UpdateWebConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dt);
        }

        public static DataSet GetSecurityControl(
            this LegacyWebClient client,
            int profileID)
        {
            return client.CreateRequest("lapi/mc/GetSecurityControl")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static bool UpdateSecurityControl(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateSecurityControl")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }

        /// <summary>
        /// Returns one page of application errors. startIndex and maxNumRecords are sent as they
        /// are. totalNumRecords is a ref parameter, so the method can hand back both the page and
        /// an overall count.
        /// </summary>
        public static DataSet GetApplicationErrors(
            this LegacyWebClient client,
            string clientName,
            ZenneRixClientType? clientType,
            int startIndex,
            int maxNumRecords,
            ref int totalNumRecords)
        {
            // The request is kept in a variable instead of being chained straight into Post,
            // because its LastResponseHeaders are read after the call returns.
            var request = client.CreateRequest("lapi/mc/GetApplicationErrors")
                .UseAuthorization()
                .ReceivesXml();

            DataSet ds = request.Post<DataSet>(
                new
                {
                    ClientName = clientName,
                    ClientType = clientType,
                    StartIndex = startIndex,
                    MaxNumRecords = maxNumRecords
                }
            );

            var headers = request.LastResponseHeaders;
            // The total is written only when this header is present. Without it, totalNumRecords
            // keeps the value the caller passed in, so an initial 0 stays 0.
            if (headers.ContainsKey("X-BRIVOBEX-TotalNumItems"))
            {
                // Only the first header value is used. A value of "250" sets the total to 250. A
                // null from FirstOrDefault becomes 0 through Convert.ToInt32, and non-numeric text
                // makes Convert.ToInt32 throw a FormatException.
                totalNumRecords = Convert.ToInt32(headers["X-BRIVOBEX-TotalNumItems"].FirstOrDefault());
            }

            return ds;
        }

        /// <summary>
        /// The result type is DateTime?, so the call can come back with no date instead of a
        /// default value.
        /// </summary>
        public static DateTime? GetEarliestAssetDate(
            this LegacyWebClient client,
            int profileId)
        {
            return client.CreateRequest("lapi/mc/GetEarliestAssetDate")
                .UseAuthorization()
                .Post<DateTime?>(profileId);
        }

        [Serializable]
        internal class ApplicationErrorsDto
        {
            public DataSet Data { get; set; }

            public int TotalNumRecords { get; set; }
        }
    }
}
