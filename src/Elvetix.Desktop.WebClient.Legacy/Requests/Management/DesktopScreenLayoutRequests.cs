/*
 * Extension methods on LegacyWebClient for desktop screen layouts: adding or updating one layout
 * record, and reading or writing the layout DataSet.
 */
using System.Data;
using Elvetix.Contracts.Data.ScreenLayouts;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class DesktopScreenLayoutRequests
    {
        public static int AddUpdateScreenLayout(this LegacyWebClient client, int profileId, int? layoutId, ScreenLayoutRecord screenLayoutInfo)
        {
            // layoutId is nullable and is passed as it is in the anonymous object with the profile
            // id and the record. The reply is an int.
            return client.CreateRequest("lapi/mc/AddUpdateScreenLayout")
                .UseAuthorization()
                .Post<int>(new { profileId, layoutId, screenLayoutInfo });
        }

        public static DataSet GetScreenLayouts(this LegacyWebClient client, int profileId)
        {
            return client.CreateRequest("lapi/mc/GetScreenLayouts")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static void UpdateScreenLayouts(this LegacyWebClient client, DataSet dsScreenLayouts)
        {
            // The DataSet goes out with SendsXml. The call asks for a DataSet back without
            // ReceivesXml and ignores what it gets.
            client.CreateRequest("lapi/mc/UpdateScreenLayouts")
                .UseAuthorization()
                .SendsXml()
                .Post<DataSet>(dsScreenLayouts);
        }
    }
}
