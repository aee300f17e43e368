/*
 * Outcomes of a forgot-my-password request. Unspecified is the zero default and OK is 1; members
 * are numbered implicitly, so EmailSendError is 11. Every member after OK carries a
 * DescriptionAttribute with a plain-language explanation, which code can read through reflection.
 * Unspecified and OK have none.
 */
using System.ComponentModel;

namespace Elvetix.Contracts.Data.Password
{
    public enum ForgotMyPasswordRequestResult
    {
        Unspecified,
        OK,
        [Description("The forgot my password feature is not enabled for the specified profile.")]
        FeatureNotEnabled,
        /// <summary>
        /// The escaped quotes put the feature name inside double quotes in the text.
        /// </summary>
        [Description("A default email server is not configured for the system. \"Forgot my password\" emails cannot be sent.")]
        EmailServerNotConfigured,
        [Description("The address of the web client is not configured. Cannot generate a link to the reset page.")]
        WebClientAddressNotConfigured,
        [Description("The specified username is not a valid username in the system.")]
        InvalidUsername,
        [Description("The email address specified does not match the email address that we have on hand for the specified user.")]
        InvalidEmailAddress,
        [Description("The specified user does not have an email address configured.")]
        NoEmailAddressForUser,
        [Description("The specified user is not allowed to change their password.")]
        UserNotAllowedToResetPassword,
        [Description("The specified profile does not exist in the system.")]
        InvalidProfile,
        [Description("The user account is currently locked out.")]
        UserAccountIsLockedOut,
        [Description("An error occurred while attempting to send the email.")]
        EmailSendError,
    }
}
