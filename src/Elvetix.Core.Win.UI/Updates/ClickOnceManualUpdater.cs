/*
 * Runs a ClickOnce update on request and shows its progress in a small window placed under the
 * calling form. StartUpdate hooks the deployment's progress and completion events, opens the
 * progress window and starts the asynchronous download. The window's cancel event asks the
 * deployment to stop. Deployment events are moved onto the owner's UI thread before they touch the
 * window. Each step moves State, StateChanged tells listeners of every change, and IsRunning
 * reports whether an update is under way.
 */
using System;
using System.ComponentModel;
using System.Deployment.Application;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.Updates
{
    public class ClickOnceManualUpdater
    {
        private ClickOnceUpdateProgressForm _updateProgressForm;
        public event EventHandler StateChanged;
        /// <summary>
        /// Backing field for State, changed only through the State setter so that StateChanged
        /// stays in step with it.
        /// </summary>
        private ClickOnceUpdaterState _state;

        private Form Owner { get; set; }

        /// <summary>
        /// ApplicationDeployment.CurrentDeployment throws when the program was not launched through
        /// ClickOnce. That happens after State has moved to BeforeUpdating and before any handler
        /// or window exists.
        /// </summary>
        public void StartUpdate(Form owner)
        {
            Owner = owner;
            State = ClickOnceUpdaterState.BeforeUpdating;
            var ap = ApplicationDeployment.CurrentDeployment;
            // Any pair attached by an earlier call is removed first, so the deployment holds
            // only one pair of handlers.
            ap.UpdateCompleted -= Ad_UpdateCompleted;
            ap.UpdateProgressChanged -= Ad_UpdateProgressChanged;
            ap.UpdateCompleted += Ad_UpdateCompleted;
            ap.UpdateProgressChanged += Ad_UpdateProgressChanged;
            _updateProgressForm = new ClickOnceUpdateProgressForm();
            _updateProgressForm.UpdateCancelled += updateProgressForm_UpdateCancelled;
            // Show(owner) must come before MoveBelowOwner, which reads the window's Owner to place
            // it.
            _updateProgressForm.Show(owner);
            _updateProgressForm.MoveBelowOwner();
            // Returns at once; progress and the end of the download arrive later through the two
            // handlers.
            ap.UpdateAsync();
            State = ClickOnceUpdaterState.Updating;
        }

        private void updateProgressForm_UpdateCancelled(object sender, EventArgs e)
        {
            State = ClickOnceUpdaterState.Cancelling;
            // Cancelling is only a request here; the Cancelled state is set later, when
            // UpdateCompleted reports it.
            ApplicationDeployment.CurrentDeployment.UpdateAsyncCancel();
        }

        private void Ad_UpdateProgressChanged(object sender, DeploymentProgressChangedEventArgs e)
        {
            // Deployment events can arrive off the UI thread, so the handler re-enters itself on
            // the owner's thread before touching the window.
            if (Owner.InvokeRequired)
            {
                Owner.Invoke(new Action<object, DeploymentProgressChangedEventArgs>(Ad_UpdateProgressChanged), sender, e);
            }
            else
            {
                // Bytes are shown in megabytes with one decimal place; for example, 5242880 of
                // 10485760 bytes reads as 5.0MB out of 10.0MB downloaded.
                _updateProgressForm.ProgressBarText = string.Format("{0:0.0}MB out of {1:0.0}MB downloaded", e.BytesCompleted / 1024.0 / 1024.0, e.BytesTotal / 1024.0 / 1024.0);
                this.ProgressPercentage = e.ProgressPercentage;
                _updateProgressForm.ProgressPercentage = e.ProgressPercentage;
            }
        }

        public int ProgressPercentage { get; set; }

        private void Ad_UpdateCompleted(object sender, AsyncCompletedEventArgs ad_updateCompleted_EventArgs)
        {
            if (Owner.InvokeRequired)
            {
                Owner.Invoke(new Action<object, AsyncCompletedEventArgs>(Ad_UpdateCompleted), sender, ad_updateCompleted_EventArgs);
            }
            else
            {
                // The window is closed, disposed and cleared before the state changes, so
                // StateChanged listeners see no open window.
                _updateProgressForm.Close();
                _updateProgressForm.Dispose();
                _updateProgressForm = null;

                // Cancelled takes priority over an error, and only a run that was neither
                // cancelled nor errored counts as Completed.
                State = ad_updateCompleted_EventArgs.Cancelled ? ClickOnceUpdaterState.Cancelled : (ad_updateCompleted_EventArgs.Error != null ? ClickOnceUpdaterState.Errored : ClickOnceUpdaterState.Completed);

                if (ClickOnceUpdaterState.Completed == State)
                {
                    var result = MessageBox.Show("The application has been updated. Restart? (If you do not restart now, the new version will not take effect until after you quit and launch the application again.)", "Restart Application", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk);
                    if (result == DialogResult.OK)
                    {
                        // Application.Restart ends this instance and launches the application
                        // again, which picks up the installed update.
                        Application.Restart();
                    }
                }
                else if( ClickOnceUpdaterState.Errored == State)
                {
                    MessageBox.Show("ERROR: Could not install the latest version of the application. Reason: \n" + ad_updateCompleted_EventArgs.Error.Message + "\nPlease report this error to the system administrator.", "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }                
            }
        }

        public ClickOnceUpdaterState State
        {
            get { return _state; }
            private set
            {
                if (_state == value)
                    return;
                _state = value;
                if (StateChanged != null)
                    StateChanged(this, EventArgs.Empty);
            }
        }

        public bool IsRunning
        {
            get
            {
                // BeforeUpdating, Updating and Cancelling count as running; every other state,
                // including the finished ones, does not.
                switch (State)
                {
                    case ClickOnceUpdaterState.BeforeUpdating:
                    case ClickOnceUpdaterState.Updating:
                    case ClickOnceUpdaterState.Cancelling:
                        return true;
                    default: return false;
                }
            }
        }
    }
}
