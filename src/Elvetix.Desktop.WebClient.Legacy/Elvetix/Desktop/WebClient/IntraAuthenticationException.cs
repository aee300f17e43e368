/*
 * Exception that records why an authentication attempt failed, set once by its constructor, and
 * password requirements that only code in the same assembly can assign.
 */
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;
using System;

namespace Elvetix.Desktop.WebClient
{
    public class IntraAuthenticationException : Exception
    {
        public PasswordRequirements PasswordReqs { get; internal set; }
        public IntraAuthenticationStatus AuthenticationFailureReason { get; private set; }

        public IntraAuthenticationException(string message, IntraAuthenticationStatus authFailureReason, Exception innerException) : base (message, innerException)
        {
            AuthenticationFailureReason = authFailureReason;
        }

    }
}
