/*
 * Shows a dialog that wraps a CreateUsernameControl with the user name filled in and locked. The
 * caller sets Caption and PasswordRequirements, shows the dialog, and reads Password after it
 * returns OK. OK closes the form only when the wrapped control reports itself valid, while Cancel
 * closes it without any check.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Elvetix.Contracts.Data.Groups;

namespace Elvetix.Core.Win.UI.Controls.Username
{
    /// <summary>
    /// Asks a user for a new password: the user name is shown but fixed, the password is typed
    /// twice and checked against the password requirements before OK closes the dialog.
    /// </summary>
    public class ChangePasswordDialog : Form
    {
        private readonly UltraLabel lblCaption = new UltraLabel();
        private readonly CreateUsernameControl usernameControl = new CreateUsernameControl();
        private readonly UltraButton btnOK = new UltraButton();
        private readonly UltraButton btnCancel = new UltraButton();

        public ChangePasswordDialog(string username)
        {
            Text = "Change Password";
            ClientSize = new Size(420, 330);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;

            lblCaption.Location = new Point(12, 12);
            lblCaption.Size = new Size(396, 36);
            usernameControl.Location = new Point(12, 52);
            usernameControl.Size = new Size(396, 230);
            usernameControl.Username = username;
            usernameControl.UsernameEnabled = false;
            usernameControl.ChangePasswordControlVisible = false;

            btnOK.Text = "OK";
            btnOK.Location = new Point(242, 292);
            btnOK.Size = new Size(80, 26);
            // The OK button has no DialogResult of its own, so it never closes the form by itself.
            // Closing waits on the validity check in btnOK_Click.
            btnOK.Click += btnOK_Click;
            btnCancel.Text = "Cancel";
            btnCancel.Location = new Point(328, 292);
            btnCancel.Size = new Size(80, 26);
            btnCancel.DialogResult = DialogResult.Cancel;
            // Enter runs the same validated click handler, and Escape closes with Cancel without
            // validating.
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            Controls.AddRange(new Control[] { lblCaption, usernameControl, btnOK, btnCancel });
        }

        public string Caption
        {
            get { return lblCaption.Text; }
            set { lblCaption.Text = value; }
        }

        public PasswordRequirements PasswordRequirements
        {
            get { return usernameControl.PasswordRequirements; }
            set { usernameControl.PasswordRequirements = value; }
        }

        public string Password
        {
            get { return usernameControl.Password; }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // On invalid input, focus moves to the first invalid field and the dialog stays open.
            if (!usernameControl.IsValid)
            {
                usernameControl.FocusFirstInvalidControl();
                return;
            }
            // Setting DialogResult on a form shown with ShowDialog closes it and returns OK.
            DialogResult = DialogResult.OK;
        }
    }
}
