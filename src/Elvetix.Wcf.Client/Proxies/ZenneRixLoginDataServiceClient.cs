/*
 * Wraps a WCF channel to the login data service and adds one recovery step around each remote
 * call. Each operation calls this.Channel. If that call throws, the exception and the owner go to
 * ZenneRixServiceClientExceptionHandler.HandleLoginException, and a true result repeats the call
 * through the owner's LoginDataClient. Every operation resets the static RetryCount in its finally
 * block, whether the call succeeds or fails.
 */
using System;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Elvetix.Client.Core;
using Elvetix.Base.Common;

using Elvetix.Contracts;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Administration;
using Elvetix.Contracts.Services;

namespace Elvetix.Wcf.Client.Proxies {
    public class ZenneRixLoginDataServiceClient : ClientBase<IElvetixLoginDataService>, IElvetixLoginDataService {

        /// <summary>
        /// Starts null and is set only through Owner; the catch blocks pass it to the handler and
        /// read its LoginDataClient, so it has to be set before a failed call can be repeated.
        /// </summary>
        private ZenneRixServiceClientsManager _owner = null;

        public ZenneRixLoginDataServiceClient(Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress) {}
        

        /// <summary>
        /// Static, so every instance and thread shares one counter; a repeated call resets it too,
        /// and so does the outer call when it finishes.
        /// </summary>
        public static int RetryCount { get; set; }

        public ZenneRixServiceClientsManager Owner {
            get { return _owner;  }
            // Null is rejected, so once Owner has been assigned it cannot be cleared again.
            internal set {
                if (value == null) {
                    throw new ArgumentNullException("owner");
                }
                _owner = value;
            }
        }

        public ProfileInfo[] GetProfileList() {
            try {
                return this.Channel.GetProfileList();
            }
            catch (Exception ex) {
                // True sends the same request through the owner's LoginDataClient rather than this
                // channel, and the caller gets that call's result or exception; false rethrows the
                // original exception with its stack trace intact.
                if (ZenneRixServiceClientExceptionHandler.HandleLoginException(_owner, ex)) {
                    return _owner.LoginDataClient.GetProfileList();
                }
                else {
                    throw;
                }
            }
            finally {
                RetryCount = 0;
            }
        }

        public ProfileInfo[] GetManagementConsoleLoginProfileList() {
            try {
                return this.Channel.GetManagementConsoleLoginProfileList();
            }
            catch (Exception ex) {
                if (ZenneRixServiceClientExceptionHandler.HandleLoginException(_owner, ex)) {
                    return _owner.LoginDataClient.GetManagementConsoleLoginProfileList();
                }
                else {
                    throw;
                }
            }
            finally {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// Failures are rethrown without consulting the handler, so this operation is never
        /// repeated.
        /// </summary>
        public Version GetServiceVersion() {
            try {
                return this.Channel.GetServiceVersion();
            }
            catch (Exception) {
                throw;
            }
            finally {
                RetryCount = 0;
            }
        }

        public Contracts.Data.Password.ForgotMyPasswordRequestResult RequestPasswordReset(int profileId, string username, string emailAddress) {
            try {
                return this.Channel.RequestPasswordReset(profileId, username, emailAddress);
            }
            catch (Exception ex) {
                if (ZenneRixServiceClientExceptionHandler.HandleLoginException(_owner, ex)) {
                    return _owner.LoginDataClient.RequestPasswordReset(profileId, username, emailAddress);
                }
                else {
                    throw;
                }

            }
            finally {
                RetryCount = 0;
            }
        }

        public Desktop.Core.Dtos.ServiceInformationDto GetServiceInformation() {
            try {
                return this.Channel.GetServiceInformation();
            }
            catch (Exception ex) {
                if (ZenneRixServiceClientExceptionHandler.HandleLoginException(_owner, ex)) {
                    return _owner.LoginDataClient.GetServiceInformation();
                }
                else {
                    throw;
                }
            }
            finally {
                RetryCount = 0;
            }
        }
    }


}
