/*
 * Posts screen layout data with authorization. One call returns an int from a posted object, one
 * reads a DataSet with ReceivesXml, and one sends a DataSet with SendsXml.
 */
using Elvetix.Contracts.Data.ScreenLayouts;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class ScreenLayoutRequests
    {
        /// <summary>
        /// A null layoutId is posted as is.
        /// </summary>
        public static int AddUpdateScreenLayout(this LegacyWebClient client, int? layoutId, ScreenLayoutRecord screenLayoutInfo)
        {
            return client
                    .CreateRequest("lapi/dc/AddUpdateScreenLayout")
                    .UseAuthorization()
                    .Post<int>(new { layoutId, screenLayoutInfo });
        }

        public static DataSet GetScreenLayouts(this LegacyWebClient client)
        {
            return client
                    .CreateRequest("lapi/dc/GetScreenLayouts")
                    .UseAuthorization()
                    .ReceivesXml()
                    .Post<DataSet>(null);
        }

        /// <summary>
        /// Post&lt;object&gt; is used only to send, and its result is discarded, so the method
        /// reports the outcome only through an exception.
        /// </summary>
        public static void UpdateScreenLayouts(this LegacyWebClient client, DataSet dsScreenLayouts)
        {
            client
                .CreateRequest("lapi/dc/UpdateScreenLayouts")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(dsScreenLayouts);
        }
    }
}
