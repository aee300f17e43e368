/*
 * Fetches kiosk print job logs and the kiosk print queue, and updates a queue status, through
 * three authorized POSTs. Each call passes a typed parameter object as the whole body. The two
 * reads chain ReceivesXml and return typed result objects rather than DataSets.
 */
using Elvetix.Contracts.Data.KioskPrintService;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class KioskRequests
    {
        public static GetJobLogReturnData GetKioskPrintJobLogs(
            this LegacyWebClient client,
            GetJobLogParameters parameters)
        {
            return client.CreateRequest("lapi/mc/GetKioskPrintJobLogs")
                .UseAuthorization()
                .ReceivesXml()
                .Post<GetJobLogReturnData>(parameters);
        }

        public static GetPrintQueueReturnData GetKioskPrintQueue(this LegacyWebClient client, GetPrintQueueParameters parameters)
        {
            return client.CreateRequest("lapi/mc/GetKioskPrintQueue")
                .UseAuthorization()
                .ReceivesXml()
                .Post<GetPrintQueueReturnData>(parameters);
        }

        /// <summary>
        /// Unlike the two reads, this call chains neither ReceivesXml nor SendsXml. Its object
        /// result is dropped, so the caller gets nothing back.
        /// </summary>
        public static void UpdateKioskPrintQueueStatus(this LegacyWebClient client, UpdatePrintQueueStatusParams parameters)
        {
            client.CreateRequest("lapi/mc/UpdateKioskPrintQueueStatus")
                .UseAuthorization()
                .Post<object>(parameters);
        }
    }
}
