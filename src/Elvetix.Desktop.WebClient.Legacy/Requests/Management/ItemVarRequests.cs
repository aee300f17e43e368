/*
 * Reads item variables and their values for a profile, and writes them back in the same shape as
 * the history-variable calls. Each read posts the profile ID alone and receives a DataSet.
 */
using System.Data;
using Elvetix.Contracts.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ItemVarRequests
    {
        public static DataSet GetItemVars(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetItemVars")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetItemVarValues(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetItemVarValues")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// Three DataSets go in one body under separate keys: the item variables, the value lists
        /// and their values. The write therefore sends all three together in one request and
        /// returns the call's boolean.
        /// </summary>
        public static bool UpdateItemVars(this LegacyWebClient client, DataSet dsItemVars, DataSet dsValueLists,
            DataSet dsValueListValues)
        {
            return client.CreateRequest("lapi/mc/UpdateItemVars")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new {ItemVars = dsItemVars, ValueLists = dsValueLists, ValueListValues = dsValueListValues});
        }
    }
}
