/*
 * Implements the kiosk print agent service contract as a stateless adapter. Each method hands the
 * Client inherited from ElvetixWebClientBase, plus its own arguments, to the matching static
 * KioskPrintAgentRequests method and returns that result unchanged.
 */
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Services;
using Elvetix.Core.JobScheduler;
using Elvetix.Desktop.WebClient.Legacy.Requests.KioskPrintAgent;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    public class ElvetixKioskPrintAgentWebClient : ElvetixWebClientBase, IElvetixKioskPrintAgentService
    {
        public JobDescription[] GetAllPrintJobDescriptions()
        {
            return KioskPrintAgentRequests.GetAllPrintJobDescriptions(Client);
        }

        public PrintJobData GetItemsToPrint(int profileId)
        {
            return KioskPrintAgentRequests.GetItemsToPrint(Client, profileId);
        }

        public string Login()
        {
            return KioskPrintAgentRequests.Login(Client);
        }

        public void TestConnection()
        {
            KioskPrintAgentRequests.TestConnection(Client);
        }

        /// <summary>
        /// The update array and completion flag are passed on exactly as given. This class does not
        /// check them for null or empty input, so the request helper decides how those cases
        /// behave.
        /// </summary>
        public void UpdatePrintQueue(KioskPrintQueueUpdate[] updateInfo, bool bIsCompleted)
        {
            KioskPrintAgentRequests.UpdatePrintQueue(Client, updateInfo, bIsCompleted);
        }
    }
}
