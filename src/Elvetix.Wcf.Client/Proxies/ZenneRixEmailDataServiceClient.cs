/*
 * Wraps each operation of the email data service in one pattern: call the channel, and if that
 * throws, ask ZenneRixServiceClientExceptionHandler.HandleEmailException whether to retry. On
 * true, the same call is repeated through the owning manager's EmailDataClient and its result is
 * returned. On false, the original exception is rethrown. Every call ends by resetting the static
 * RetryCount to zero. _owner is passed to the handler and is dereferenced for the retry.
 */
using System;
using System.ServiceModel;
using Elvetix.Contracts.Data.Email;
using Elvetix.Contracts.Data.Tasks;
using Elvetix.Contracts.Services;
using Elvetix.Core.JobScheduler;

namespace Elvetix.Wcf.Client.Proxies
{
    public class ZenneRixEmailDataServiceClient : ClientBase<IIntraEmailDataService>, IIntraEmailDataService
    {
        /// <summary>
        /// Stays null until Owner is set.
        /// </summary>
        private ZenneRixServiceClientsManager _owner;
        public ZenneRixEmailDataServiceClient(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress) :
            base(binding, remoteAddress)
        {
        }

        /// <summary>
        /// Static, so one counter is shared by every instance of this class. Code here only ever
        /// resets it to zero, in each method's finally block.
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
            // Internal, so only this assembly can attach the owner. Null is rejected with an
            // ArgumentNullException that names "owner".
            internal set
            {
                if (value == null)
                    throw new ArgumentNullException("owner");
                _owner = value;
            }
        }

        public void GenerateAndSendEmails(int profileId)
        {
            try
            {
                Channel.GenerateAndSendEmails(profileId);
            }
            catch (Exception ex)
            {
                // The retry goes through _owner.EmailDataClient, which need not be this instance.
                // If that call fails too, it runs the same handler check in turn.
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    _owner.EmailDataClient.GenerateAndSendEmails(profileId);
                else
                    throw;
            }
            finally
            {
                // Runs after success, rethrow and retry alike. With a retry, the inner call's
                // finally resets the counter first, and this one then resets it again.
                RetryCount = 0;
            }
        }

        public EmailTimerProfileSettings[] GetAllEmailTimerSettings()
        {
            try
            {
                return Channel.GetAllEmailTimerSettings();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    return _owner.EmailDataClient.GetAllEmailTimerSettings();
                // A bare throw keeps the original stack trace, so when the handler declines, the
                // caller sees the channel's own exception.
                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public EmailTimerProfileSettings GetEmailTimerSettings(int profileId)
        {
            try
            {
                return Channel.GetEmailTimerSettings(profileId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    return _owner.EmailDataClient.GetEmailTimerSettings(profileId);
                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public JobDescription[] GetAllSchedulerJobs()
        {
            try
            {
                return Channel.GetAllSchedulerJobs();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    return _owner.EmailDataClient.GetAllSchedulerJobs();
                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool RunScheduledTask(RunTaskInputParameters input)
        {
            try
            {
                return Channel.RunScheduledTask(input);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    return _owner.EmailDataClient.RunScheduledTask(input);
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
                return this.Channel.Login();
            }
            catch (Exception ex)
            {
                // Login follows the same pattern, so a failed login can be retried through the
                // owner's client before any exception reaches the caller.
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    return _owner.EmailDataClient.Login();
                else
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
                this.Channel.TestConnection();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleEmailException(_owner, ex))
                    _owner.EmailDataClient.TestConnection();
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }
    }
}
