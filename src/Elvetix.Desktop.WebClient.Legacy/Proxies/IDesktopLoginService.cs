/*
 * Contract for login-time calls: listing login profiles, requesting a password reset for a user of
 * a profile, starting single sign-on, and logging in by request id.
 */
using Elvetix.Contracts.Data.Password;
using Elvetix.Desktop.Core.Dtos;
using Elvetix.Desktop.WebClient.Legacy.Requests.Login;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public interface IDesktopLoginService
    {
        LoginProfileDto[] GetProfiles();
        ForgotMyPasswordRequestResult RequestPasswordReset(int profileId, string username, string emailAddress);
        InitiateSsoResultDto InitiateSingleSignon(InitiateSsoParametersDto requestParameters);
        SsoLoginResult DoSsoLogin(string requestId);
    }
}
