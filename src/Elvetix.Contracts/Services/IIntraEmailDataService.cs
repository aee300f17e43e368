using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Email;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Tasks;
using Elvetix.Core.JobScheduler;
using System.ServiceModel;

namespace Elvetix.Contracts.Services
{
    [ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
    public interface IIntraEmailDataService
    {
        // This will not only do an authentication check but also returns the current version of the service.
        // A null return indicates that the authentication has failed.
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        [FaultContract(typeof(ZenneRixLicenseException))]
        [FaultContract(typeof(LocalRequestException))]
        string Login();

        /// <summary>
        /// This member is exposed by the WCF contract, so clients generated from it can call it
        /// and receive the declared faults.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        [FaultContract(typeof(ServerAuthorizationException))]
        [FaultContract(typeof(ZenneRixLicenseException))]
        [FaultContract(typeof(LocalRequestException))]
        void TestConnection();

        /// <summary>
        /// Only LocalRequestException is declared as a fault for the job operations, unlike Login,
        /// so clients should not expect authentication faults from these calls.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(LocalRequestException))]
        void GenerateAndSendEmails(int profileId);

        [OperationContract]
        [FaultContract(typeof(LocalRequestException))]
        EmailTimerProfileSettings[] GetAllEmailTimerSettings();

        [OperationContract]
        [FaultContract(typeof(LocalRequestException))]
        JobDescription[] GetAllSchedulerJobs();

        [OperationContract]
        [FaultContract(typeof(LocalRequestException))]
        EmailTimerProfileSettings GetEmailTimerSettings(int profileId);

        /// <summary>
        /// Runs one scheduled job described by the input; the bool result reports whether the run
        /// was accepted or succeeded.
        /// </summary>
        [OperationContract]
        [FaultContract(typeof(LocalRequestException))]
        bool RunScheduledTask(RunTaskInputParameters input);
    }
}
