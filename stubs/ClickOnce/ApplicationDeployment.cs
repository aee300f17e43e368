// Stand-in for ClickOnce's System.Deployment.Application (System.Deployment.dll), whose Mono build holds
// no types. These machines have no ClickOnce host, so the application is never network deployed:
// IsNetworkDeployed is false and CurrentDeployment throws InvalidDeploymentException, as the real one
// does outside a ClickOnce install. Only the members this project calls are here.
using System;
using System.ComponentModel;

namespace System.Deployment.Application
{
    public sealed class ApplicationDeployment
    {
        private ApplicationDeployment()
        {
        }

        /// <summary>False: there is no ClickOnce host on this machine.</summary>
        public static bool IsNetworkDeployed
        {
            get { return false; }
        }

        /// <summary>Throws, as the real one does when the application is not network deployed.</summary>
        public static ApplicationDeployment CurrentDeployment
        {
            get { throw new InvalidDeploymentException("Application is not network deployed."); }
        }

        public Uri UpdateLocation { get; private set; }

        public string DataDirectory { get; private set; }

        public event AsyncCompletedEventHandler UpdateCompleted;

        public event DeploymentProgressChangedEventHandler UpdateProgressChanged;

        public void UpdateAsync()
        {
            throw new InvalidDeploymentException("Application is not network deployed.");
        }

        public void UpdateAsyncCancel()
        {
        }
    }

    public delegate void DeploymentProgressChangedEventHandler(object sender, DeploymentProgressChangedEventArgs e);

    public class DeploymentProgressChangedEventArgs : ProgressChangedEventArgs
    {
        internal DeploymentProgressChangedEventArgs(int progressPercentage, object userState, long bytesCompleted, long bytesTotal)
            : base(progressPercentage, userState)
        {
            BytesCompleted = bytesCompleted;
            BytesTotal = bytesTotal;
        }

        public long BytesCompleted { get; private set; }

        public long BytesTotal { get; private set; }
    }

    [Serializable]
    public class DeploymentException : SystemException
    {
        public DeploymentException() : base("Application deployment failed.")
        {
        }

        public DeploymentException(string message) : base(message)
        {
        }

        public DeploymentException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }

    [Serializable]
    public class InvalidDeploymentException : DeploymentException
    {
        public InvalidDeploymentException() : base("Invalid deployment.")
        {
        }

        public InvalidDeploymentException(string message) : base(message)
        {
        }

        public InvalidDeploymentException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
