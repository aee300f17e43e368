using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Core.JobScheduler;
using System.ServiceModel;

namespace Elvetix.Contracts.Services
{
    [ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
    public interface IIntraKioskPrintAgentService
    {
        // This will not only do an authentication check but also returns the current version of the service.
        // A null return indicates that the authentication has failed.
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        [FaultContract(typeof(ZenneRixLicenseException))]
        string Login();

        /// <summary>
        /// As in the e-mail service, TestConnection here is an operation contract, but unlike there
        /// neither it nor Login declares LocalRequestException.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        void TestConnection();

        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        JobDescription[] GetAllPrintJobDescriptions();

        /// <summary>
        /// Returns the pending print items for one profile; pair with UpdatePrintQueue to report
        /// what was printed.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        PrintJobData GetItemsToPrint(int profileId);

        /// <summary>
        /// Declares no fault contracts, so service errors reach the client as generic faults.
        /// bIsCompleted marks whether the supplied updates finish the print run.
        /// </summary>
        [OperationContract]
        void UpdatePrintQueue(KioskPrintQueueUpdate[] updateInfo, bool bIsCompleted);
    }
}
