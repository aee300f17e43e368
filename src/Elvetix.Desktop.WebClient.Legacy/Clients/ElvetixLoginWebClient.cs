/*
 * Implements the login data service contract as a thin adapter with no state of its own. Every
 * method passes the inherited Client and its arguments to the matching static LoginRequests method
 * and returns what that method produces.
 */
using System;

using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Password;
using Elvetix.Contracts.Services;
using Elvetix.Desktop.Core.Dtos;
using Elvetix.Desktop.WebClient.Legacy.Requests.Login;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    public class ElvetixLoginWebClient : ElvetixWebClientBase, IElvetixLoginDataService
    {
        public ProfileInfo[] GetManagementConsoleLoginProfileList()
        {
            return LoginRequests.GetManagementConsoleLoginProfileList(Client);
        }

        public ProfileInfo[] GetProfileList()
        {
            return LoginRequests.GetProfileList(Client);
        }

        public ServiceInformationDto GetServiceInformation()
        {
            return LoginRequests.GetServiceInformation(Client);
        }

        public Version GetServiceVersion()
        {
            return LoginRequests.GetServiceVersion(Client);
        }

        /// <summary>
        /// The profile id, username and email address go through without validation here. Any
        /// rejection of bad input, and the contents of the result, come from
        /// LoginRequests.RequestPasswordReset.
        /// </summary>
        public ForgotMyPasswordRequestResult RequestPasswordReset(int profileId, string username, string emailAddress)
        {
            return LoginRequests.RequestPasswordReset(Client, profileId, username, emailAddress);
        }
    }
}
