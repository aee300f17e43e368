/*
 * Wraps the lapi/login endpoints and the api/sso single sign-on pair. Of these calls only Login
 * adds UseAuthorization; all the others, including the two SSO calls, go without it. SSO takes two
 * steps: InitiateSingleSignon posts parameters and gets a result, then LoginViaSso asks for the
 * principal by request ID. LoginViaSso turns HTTP error replies into fields of an SsoLoginResult
 * instead of exceptions, so a caller can tell a pending sign-in from a refusal.
 */
using System;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Km;
using Elvetix.Contracts.Dtos;
using Elvetix.Contracts.Scheduler;
using Elvetix.Contracts.Security;
using Elvetix.Desktop.Core.Dtos;
using Newtonsoft.Json;
using System.Net;
using System.IO;
using Elvetix.Desktop.WebClient.Legacy.Requests;
using Elvetix.Contracts.Data.Password;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Login
{
    public static class LoginRequests
    {
        const string BASE_PATH = "lapi/login";
        /// <summary>
        /// Prefix for the SSO routes; these sit under api, not lapi.
        /// </summary>
        const string BASE_PATH_SSO = "api/sso";

        public static LoginResultDto Login(this LegacyWebClient client)
        {
            return client
                .CreateRequest($"lapi/login/Login")
                .UseAuthorization()
                .Post<LoginResultDto>(null);
        }

        public static ProfileInfo[] GetProfileList(this LegacyWebClient client)
        {
            return client
                .CreateRequest($"lapi/login/GetProfileList")
                .Get<ProfileInfo[]>();
        }

        /// <summary>
        /// Uses the same endpoint as GetProfileList but reads the reply into LoginProfileDto
        /// instead of ProfileInfo, so a change to that route affects both methods.
        /// </summary>
        public static LoginProfileDto[] GetProfileList2(this LegacyWebClient client)
        {
            return client
                .CreateRequest($"lapi/login/GetProfileList")
                .Get<LoginProfileDto[]>();
        }

        public static ProfileInfo[] GetManagementConsoleLoginProfileList(this LegacyWebClient client)
        {
            return client
                .CreateRequest($"lapi/login/GetManagementConsoleLoginProfileList")
                .Get<ProfileInfo[]>();
        }


        /// <summary>
        /// The reply is deserialized directly into System.Version.
        /// </summary>
        public static Version GetServiceVersion(this LegacyWebClient client)
        {
            return client
                .CreateRequest($"lapi/login/GetServiceVersion")
                .Get<Version>();
        }

        public static ServiceInformationDto GetServiceInformation(this LegacyWebClient client)
        {
            // Unlike the profile and version calls this one uses Post with a null body rather than
            // Get.
            return client
                .CreateRequest($"lapi/login/GetServiceInformation")
                .Post<ServiceInformationDto>(null);
        }

        public static ForgotMyPasswordRequestResult RequestPasswordReset(this LegacyWebClient client, int profileId, string username, string emailAddress)
        {
            // Sent without UseAuthorization; the profile, user name and email go as ProfileID,
            // UserName and EmailAddress.
            return client
                .CreateRequest("lapi/login/RequestPasswordReset")
                .Post<ForgotMyPasswordRequestResult>(new
                {
                    ProfileID = profileId,
                    UserName = username,
                    EmailAddress = emailAddress,
                });
        }

        public static InitiateSsoResultDto InitiateSingleSignon(this LegacyWebClient client, InitiateSsoParametersDto requestParameters)
        {
            return client
                .CreateRequest($"{BASE_PATH_SSO}/initiate")
                .Post<InitiateSsoResultDto>(requestParameters);
        }

        public static SsoLoginResult LoginViaSso(this LegacyWebClient client, string requestId)
        {
            // A reply that Get returns normally is recorded as OK, and Sucess is true only when
            // the principal is not null. Any WebException that carries an HttpWebResponse is
            // caught and folded into this object.
            var output = new SsoLoginResult();

            try
            {
                // The request ID goes in the query string under the name requestId.
                var principal = client
                    .CreateRequest($"{BASE_PATH_SSO}/login", new QueryParameter("requestId", requestId))
                    .Get<ZenneRixUserPrincipal>();

                output.Principal = principal;
                output.StatusCode = HttpStatusCode.OK;
                output.Sucess = principal != null;
            }
            catch (WebException ex)
            {
                // Only errors that carry an HTTP response are handled here; other failures, such
                // as no connection, are rethrown below.
                if (ex.Response is HttpWebResponse)
                {
                    var httpWebResponse = (HttpWebResponse)ex.Response;
                    var httpStatusCode = httpWebResponse.StatusCode;
                    output.StatusCode = httpStatusCode;

                    // Whatever the server wrote in the error body becomes ErrorMessage. A failure
                    // while reading it is swallowed and leaves ErrorMessage null, so the status
                    // code is still reported.
                    try
                    {
                        using (StreamReader sr = new StreamReader(httpWebResponse.GetResponseStream()))
                        {
                            output.ErrorMessage = sr.ReadToEnd();
                        }


                    }
                    catch
                    {

                    }

                    // Every status that reaches this point leaves Sucess false. 401 and 403 also
                    // clear Principal, and any code other than those and 469 keeps only StatusCode
                    // and ErrorMessage. For example, a 469 reply yields StatusCode 469,
                    // StillWaitingForUserLogin true, Sucess false and Principal null.
                    switch (httpStatusCode)
                    {
                        case HttpStatusCode.Unauthorized:
                        case HttpStatusCode.Forbidden:
                            output.Principal = null;
                            break;

                        case (HttpStatusCode)469: // User not logged in yet, awaiting login
                            output.StillWaitingForUserLogin = true;
                            break;
                    }
                }
                else
                {
                    throw;
                }
            }

            return output;
        }
    }

    /// <summary>
    /// Result of LoginViaSso. Its two bools stay false unless that method sets them, and StatusCode
    /// is always set on any object it returns.
    /// </summary>
    public class SsoLoginResult
    {
        public ZenneRixUserPrincipal Principal { get; set; }
        public HttpStatusCode StatusCode { get; set; }
        public string ErrorMessage { get; set; }
        public bool Sucess { get; set; }
        public bool StillWaitingForUserLogin { get; set; }
    }
}
