/*
 * Extension methods on LegacyWebClient for a profile's pick-up variables. The two reads post the
 * bare profile id and read a DataSet back with ReceivesXml. The save posts both DataSets in one
 * object with SendsXml.
 */
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    /// <summary>
    /// Pick-up variable names and values, read apart and saved together like the history variables.
    /// </summary>
    public static class PickUpVarRequests
    {
        public static DataSet GetPickUpVars(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetPickUpVars")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetPickUpVarValues(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetPickUpVarValues")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// No profile id is sent with the save. Names and values go in one request rather than two,
        /// so a single call carries both DataSets.
        /// </summary>
        public static bool UpdatePickUpVars(this LegacyWebClient client, DataSet dsPickupVars, DataSet dsPickupVarValues)
        {
            return client.CreateRequest("lapi/mc/UpdatePickUpVars")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new { PickupVars = dsPickupVars, PickupVarValues = dsPickupVarValues });
        }
    }
}
