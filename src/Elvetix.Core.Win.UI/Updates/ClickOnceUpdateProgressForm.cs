/*
 * Builds in code a fixed-size window that cannot be closed from its title bar, holding a progress
 * bar, a status label and a Cancel button. The owner sets progress and texts through the
 * properties and learns of a cancel through UpdateCancelled. MoveBelowOwner places the window just
 * under the form it was shown with.
 */
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinProgressBar;
using Infragistics.Win.Misc;

namespace Elvetix.Core.Win.UI.Updates
{
    public class ClickOnceUpdateProgressForm : Form
    {
        private Label lblProgressText;
        private UltraProgressBar progressBar;
        private UltraButton btnCancel;
        public event System.EventHandler UpdateCancelled;

        public ClickOnceUpdateProgressForm()
        {
            this.Size = new Size(400, 140);
            this.Text = "Update Progress....";
            FormBorderStyle = FormBorderStyle.FixedSingle;
            // With the control box off, the Cancel button is the only way the window offers to
            // close itself.
            ControlBox = false;
            this.BackColor = Color.White;
            progressBar = new Infragistics.Win.UltraWinProgressBar.UltraProgressBar();
            progressBar.Minimum = 0;
            progressBar.Maximum = 100;
            progressBar.Value = 55;
            progressBar.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous;
            progressBar.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            // Takes the client width at construction, then stretches with the window through its
            // left and right anchors.
            progressBar.Width = ClientSize.Width;
            progressBar.Height = 50;
            btnCancel = new UltraButton();
            btnCancel.Text = "Cancel";
            btnCancel.Width = 100;
            // Sits in the bottom-right corner with a 4-pixel gap, kept there by the bottom and
            // right anchors.
            btnCancel.Location = new Point(ClientSize.Width - btnCancel.Width - 4, ClientSize.Height - btnCancel.Height - 4);
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnCancel.Click += BtnCancel_Click;
            lblProgressText = new Label();
            lblProgressText.AutoSize = true;
            // Docked to the bottom, so it spans the window's width under the bar.
            lblProgressText.Dock = DockStyle.Bottom;
            lblProgressText.Text = "Downloading....";
            Controls.Add(progressBar);
            Controls.Add(lblProgressText);
            Controls.Add(btnCancel);
        }

        private void BtnCancel_Click(object sender, System.EventArgs e)
        {
            // Listeners are told before the window closes, so they can request cancellation while
            // the window still exists.
            this.UpdateCancelled?.Invoke(this, System.EventArgs.Empty);
            this.Close();
        }

        public int ProgressPercentage
        {
            // The bar's range is 0 to 100, matching the percentage the updater passes in.
            set { this.progressBar.Value = value; }
        }
        public string ProgressBarText
        {
            get { return this.progressBar.Text; }
            set { this.progressBar.Text = value; }
        }
        /// <summary>
        /// ProgressText and ProgressLabelText both read and write the same label.
        /// </summary>
        public string ProgressText
        {
            get { return this.lblProgressText.Text; }
            set { this.lblProgressText.Text = value; }
        }
        public string ProgressLabelText
        {
            get { return this.lblProgressText.Text; }
            set { this.lblProgressText.Text = value; }
        }
        public void CenterToOwner()
        {
            this.CenterToParent();
        }

        public void MoveBelowOwner()
        {
            CenterToOwner();
            // Needs an owner, as given by Show(owner). After centring, the top edge is set to the
            // owner's bottom edge, and the horizontal centring is kept.
            this.Top = this.Owner.Bottom;
        }
    }
}
