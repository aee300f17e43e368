/*
 * Serves the desktop login service by handing each call, together with the inherited Client, to a
 * static LoginRequests method. It keeps no state between calls, so each request stands alone.
 * Single sign-on is split into two calls, and DoSsoLogin receives only a request id string.
 */
using System;

using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Password;
using Elvetix.Desktop.Core.Dtos;
using Elvetix.Desktop.WebClient.Legacy.Proxies;
using Elvetix.Desktop.WebClient.Legacy.Requests.Login;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    /// <summary>
    /// Implements the desktop login service over the same requests as ElvetixLoginWebClient, adding
    /// single sign-on calls.
    /// </summary>
    public class ElvetixLoginWebClient2 : ElvetixWebClientBase, IDesktopLoginService
    {
        public ProfileInfo[] GetManagementConsoleLoginProfileList()
        {
            return LoginRequests.GetManagementConsoleLoginProfileList(Client);
        }

        /// <summary>
        /// Unlike ElvetixLoginWebClient.GetProfileList, this calls GetProfileList2 and returns
        /// LoginProfileDto items instead of ProfileInfo.
        /// </summary>
        public LoginProfileDto[] GetProfiles()
        {
            return LoginRequests.GetProfileList2(Client);
        }

        public ServiceInformationDto GetServiceInformation()
        {
            return LoginRequests.GetServiceInformation(Client);
        }

        public Version GetServiceVersion()
        {
            return LoginRequests.GetServiceVersion(Client);
        }

        public ForgotMyPasswordRequestResult RequestPasswordReset(int profileId, string username, string emailAddress)
        {
            return LoginRequests.RequestPasswordReset(Client, profileId, username, emailAddress);
        }

        public InitiateSsoResultDto InitiateSingleSignon(InitiateSsoParametersDto requestParameters)
        {
            return LoginRequests.InitiateSingleSignon(Client, requestParameters);
        }

        /// <summary>
        /// Forwards to LoginRequests.LoginViaSso, whose name differs from this method's. The id is
        /// not checked here, so the helper decides what happens on null or empty input.
        /// </summary>
        public SsoLoginResult DoSsoLogin(string requestId)
        {
            return LoginRequests.LoginViaSso(Client, requestId);
        }
    }
}
