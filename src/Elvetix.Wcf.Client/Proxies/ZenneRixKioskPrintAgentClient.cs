/*
 * Client for the kiosk print agent service. It applies the same call, check and retry pattern as
 * the email client: HandleKioskPrintAgentException decides whether to retry, and the owner's
 * KioskPrintAgentClient carries out the retry. Each operation forwards its arguments to the
 * channel unchanged, and a retry passes the same arguments again. The static RetryCount is reset
 * to zero when each call ends.
 */
using System;
using System.ServiceModel;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Services;
using Elvetix.Core.JobScheduler;


namespace Elvetix.Wcf.Client.Proxies
{
    public class ZenneRixKioskPrintAgentClient : System.ServiceModel.ClientBase<IIntraKioskPrintAgentService>, IIntraKioskPrintAgentService
    {
        /// <summary>
        /// Stays null until Owner is set. It is both passed to the handler and used to reach the
        /// retry client.
        /// </summary>
        private ZenneRixServiceClientsManager _owner;
        public ZenneRixKioskPrintAgentClient(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress) :
            base(binding, remoteAddress)
        {
        }

        /// <summary>
        /// Shared by all instances of this class and separate from the email client's counter. Code
        /// here only sets it to zero.
        /// </summary>
        public static int RetryCount
        {
            get;
            set;
        }
        public ZenneRixServiceClientsManager Owner
        {
            get
            {
                return _owner;
            }
            // Only this assembly can attach the owner. Null is rejected with an
            // ArgumentNullException that names "owner".
            internal set
            {
                if (value == null)
                    throw new ArgumentNullException("owner");
                _owner = value;
            }
        }

        public JobDescription[] GetAllPrintJobDescriptions()
        {
            try
            {
                return Channel.GetAllPrintJobDescriptions();
            }
            catch (Exception ex)
            {
                // When the handler returns true, the call repeats through
                // _owner.KioskPrintAgentClient and that result is returned instead.
                if (ZenneRixServiceClientExceptionHandler.HandleKioskPrintAgentException(_owner, ex))
                    return _owner.KioskPrintAgentClient.GetAllPrintJobDescriptions();
                throw;
            }
            finally
            {
                // Also runs after a retry. The nested call's finally has already reset the
                // counter, and this resets it once more.
                RetryCount = 0;
            }
        }

        public PrintJobData GetItemsToPrint(int profileId)
        {
            try
            {
                return Channel.GetItemsToPrint(profileId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleKioskPrintAgentException(_owner, ex))
                    return _owner.KioskPrintAgentClient.GetItemsToPrint(profileId);
                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public string Login()
        {
            try
            {
                return Channel.Login();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleKioskPrintAgentException(_owner, ex))
                    return _owner.KioskPrintAgentClient.Login();
                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public void TestConnection()
        {
            try
            {
                Channel.TestConnection();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleKioskPrintAgentException(_owner, ex))
                    _owner.KioskPrintAgentClient.TestConnection();
                else
                {
                    throw;
                }
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// updateInfo and bIsCompleted go unchanged both to the channel and to any retry, so a
        /// retry sends the same batch again.
        /// </summary>
        public void UpdatePrintQueue(KioskPrintQueueUpdate[] updateInfo, bool bIsCompleted)
        {
            try
            {
                Channel.UpdatePrintQueue(updateInfo, bIsCompleted);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleKioskPrintAgentException(_owner, ex))
                    _owner.KioskPrintAgentClient.UpdatePrintQueue(updateInfo, bIsCompleted);
                else
                    throw;
            }
            finally
            {
                // The counter is reset whether the update succeeded, was retried or rethrew.
                RetryCount = 0;
            }
        }
    }
}
