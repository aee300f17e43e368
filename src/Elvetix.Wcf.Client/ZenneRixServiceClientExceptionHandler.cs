using System;
using System.ServiceModel;
using Elvetix.Wcf.Client.Proxies;

namespace Elvetix.Wcf.Client
{
    /// <summary>
    /// Decides whether a failed call is tried once more. Faults sent by the server
    /// (FaultException and FaultException&lt;T&gt;) always go back to the caller. A broken or
    /// faulted channel is dropped from the owner, so the retry runs on a newly built client; each
    /// client type allows MaxRetryCount retries per operation, counted in its static RetryCount.
    /// </summary>
    public static class ZenneRixServiceClientExceptionHandler
    {
        public const int MaxRetryCount = 1;

        public static bool HandleDesktopException(ZenneRixServiceClientsManager owner, Exception ex)
        {
            if (!CanRetry(owner, ex, ZenneRixSpeedConsoleServiceClient.RetryCount))
                return false;
            ZenneRixSpeedConsoleServiceClient.RetryCount++;
            owner.ResetClient(typeof(ZenneRixSpeedConsoleServiceClient));
            return true;
        }

        public static bool HandleManagementException(ZenneRixServiceClientsManager owner, Exception ex)
        {
            if (!CanRetry(owner, ex, ZenneRixManagementServiceClient.RetryCount))
                return false;
            ZenneRixManagementServiceClient.RetryCount++;
            owner.ResetClient(typeof(ZenneRixManagementServiceClient));
            return true;
        }

        public static bool HandleLoginException(ZenneRixServiceClientsManager owner, Exception ex)
        {
            if (!CanRetry(owner, ex, ZenneRixLoginDataServiceClient.RetryCount))
                return false;
            ZenneRixLoginDataServiceClient.RetryCount++;
            owner.ResetClient(typeof(ZenneRixLoginDataServiceClient));
            return true;
        }

        public static bool HandleEmailException(ZenneRixServiceClientsManager owner, Exception ex)
        {
            if (!CanRetry(owner, ex, ZenneRixEmailDataServiceClient.RetryCount))
                return false;
            ZenneRixEmailDataServiceClient.RetryCount++;
            owner.ResetClient(typeof(ZenneRixEmailDataServiceClient));
            return true;
        }

        public static bool HandleKioskPrintAgentException(ZenneRixServiceClientsManager owner, Exception ex)
        {
            if (!CanRetry(owner, ex, ZenneRixKioskPrintAgentClient.RetryCount))
                return false;
            ZenneRixKioskPrintAgentClient.RetryCount++;
            owner.ResetClient(typeof(ZenneRixKioskPrintAgentClient));
            return true;
        }

        /// <summary>
        /// A client built outside a manager (no owner) is never retried.
        /// </summary>
        private static bool CanRetry(ZenneRixServiceClientsManager owner, Exception ex, int retryCount)
        {
            if (owner == null || retryCount >= MaxRetryCount)
                return false;
            if (ex is FaultException)
                return false;
            return ex is CommunicationException || ex is ObjectDisposedException;
        }
    }
}
