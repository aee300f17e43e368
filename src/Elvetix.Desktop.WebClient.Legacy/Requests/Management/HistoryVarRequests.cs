/*
 * Reads and writes the history variables of one profile through three authorized calls on the
 * legacy client. The two reads post the bare profile ID and receive a DataSet. The write bundles
 * the names and values DataSets into one body, so both go out in a single request.
 */
using System.Data;
using Elvetix.Contracts.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class HistoryVarRequests
    {
        public static DataSet GetHistoryVars(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetHistoryVars")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetHistoryVarValues(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetHistoryVarValues")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// Both DataSets travel together under the HistoryVarNames and HistoryVarValues keys. The
        /// result is the boolean the call returns.
        /// </summary>
        public static bool UpdateHistoryVars(this LegacyWebClient client, DataSet dsHistoryVarNames, DataSet dsHistoryVarValues)
        {
            return client.CreateRequest("lapi/mc/UpdateHistoryVars")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new { HistoryVarNames = dsHistoryVarNames, HistoryVarValues = dsHistoryVarValues });
        }
    }
}
