/*
 * Declares a WCF contract that lists profiles (a general list and a management-console list),
 * reports the service version and service information, and requests a password reset by profile,
 * user name and e-mail address. None of its operations declares a fault contract.
 */
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Password;
using Elvetix.Contracts.Security;
using Elvetix.Desktop.Core.Dtos;
using System;
using System.ServiceModel;

namespace Elvetix.Contracts.Services
{
    [ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
    public interface IIntraLoginDataService
    {
        [OperationContract]
        ProfileInfo[] GetProfileList();

        [OperationContract]
        ProfileInfo[] GetManagementConsoleLoginProfileList();

        [OperationContract]
        Version GetServiceVersion();

        [OperationContract]
        ForgotMyPasswordRequestResult RequestPasswordReset(int profileId, string username, string emailAddress);

        [OperationContract]
        ServiceInformationDto GetServiceInformation();
    }
}
