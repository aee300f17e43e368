/*
 * Two authorized posts to lapi/dc paths. UpdatePurchaseOrder sends the received line array as the
 * whole body and returns the server's bool, and GetPurchaseOrder sends the bare po_id string and
 * returns the PurchaseOrderRecord reply.
 */
using Elvetix.Contracts.Data.PurchaseOrders;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class PurchaseOrderRequests
    {
        public static bool UpdatePurchaseOrder(this LegacyWebClient client, LineItemReceivedRecord[] linesReceived)
        {
            return client
                    .CreateRequest("lapi/dc/UpdatePurchaseOrder")
                    .UseAuthorization()
                    .Post<bool>(linesReceived);
        }

        public static PurchaseOrderRecord GetPurchaseOrder(this LegacyWebClient client, string po_id)
        {
            return client
                    .CreateRequest("lapi/dc/GetPurchaseOrder")
                    .UseAuthorization()
                    .Post<PurchaseOrderRecord>(po_id);
        }
    }
}
