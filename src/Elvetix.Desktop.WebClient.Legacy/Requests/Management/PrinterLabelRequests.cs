/*
 * Reads the printer labels of a profile as a DataSet and writes an edited DataSet back. The write
 * returns the call's boolean. Both calls are authorized, with ReceivesXml on the read and SendsXml
 * on the write.
 */
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class PrinterLabelRequests
    {
        public static DataSet GetLabels(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetLabels")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static bool UpdateLabels(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateLabels")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
