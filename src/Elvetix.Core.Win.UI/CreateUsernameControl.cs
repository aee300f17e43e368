/*
 * A user control that collects a username, a password and its confirmation, checks them through an
 * Infragistics UltraValidator, and shows the active password rules as formatted text. The
 * constructor marks all three editors as required, stores each editor's starting appearance, and
 * hooks UltraValidator1_Validating. That handler applies the per-control rules and swaps each
 * editor between its stored appearance and ErrorAppearance. Setting PasswordRequirements rebuilds
 * the requirements text and also supplies the rules the password check uses. A host can plug in
 * DuplicateUsernameCheck, which the handler calls with the typed username and ProfileId.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;

using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;

namespace Elvetix.Core.Win.UI {
    public partial class CreateUsernameControl : UserControl {
        /// <summary>
        /// Editors that fail validation get this appearance, and the ErrorAppearance setter also
        /// hands it to the validator; it stays null until that property is set.
        /// </summary>
        private Infragistics.Win.Appearance _errorAppearance;
        private PasswordRequirements _passwordRequirements;
        private bool _bValidationEnabled = true;
        /// <summary>
        /// Overwritten at the end of every Validating call that reaches the bottom, so it holds
        /// only the last checked control's result.
        /// </summary>
        private bool _bIsValid;

        /// <summary>
        /// Called as (username text, ProfileId); a true result marks the username as a duplicate.
        /// </summary>
        private Func<string, int, bool> _duplicatUsernameCheckHandler;

        public CreateUsernameControl() {
            this.InitializeComponent();
            this.txtUsername.AccessibleName = "Username";
            this.txtConfirmPassword.AccessibleName = "Confirm Password";
            this.txtPassword.AccessibleName = "Password";
            this.cbChangePassword.AccessibleName = "Change Password at Next Login";

            // TrimWhitespace makes an all-space entry count as empty, so the handler sees
            // ValidationStatus.EmptyValue for "   " as well as for "".
            ValidationSettings vSettings = this.UltraValidator1.GetValidationSettings(this.txtUsername);
            vSettings.EmptyValueCriteria = EmptyValueCriteria.TrimWhitespace;
            vSettings.IsRequired = true;
            vSettings = this.UltraValidator1.GetValidationSettings(this.txtPassword);
            vSettings.EmptyValueCriteria = EmptyValueCriteria.TrimWhitespace;
            vSettings.IsRequired = true;
            vSettings = this.UltraValidator1.GetValidationSettings(this.txtConfirmPassword);
            vSettings.EmptyValueCriteria = EmptyValueCriteria.TrimWhitespace;
            vSettings.IsRequired = true;
            // The confirmation field is checked only when Validate is called in code (IsValid,
            // FocusFirstInvalidControl), not when it loses focus like the other editors.
            vSettings.ValidationTrigger = ValidationTrigger.Programmatic;

            // Each editor's starting appearance becomes Appearances[0], which the Validating
            // handler restores once the field is valid again; this must run before any validation
            // swaps Appearance.
            txtUsername.Appearances.Add(txtUsername.Appearance);
            txtPassword.Appearances.Add(txtPassword.Appearance);
            txtConfirmPassword.Appearances.Add(txtConfirmPassword.Appearance);

            this.UltraValidator1.Validating += new ValidatingHandler(UltraValidator1_Validating);
        }

        #region Public Properties
        /// <summary>
        /// Not used inside this control except as the second argument to DuplicateUsernameCheck.
        /// </summary>
        public int ProfileId { get; set; }
        public string Username {
            get {
                return this.txtUsername.Text;
            }
            set {
                this.txtUsername.Text = value;
            }
        }
        public string Password {
            get {
                return this.txtPassword.Text;
            }
            set {
                this.txtPassword.Text = value;
            }
        }
        [DefaultValue(false)]
        public bool ChangePasswordNextLogin {
            get {
                return this.cbChangePassword.Checked;
            }
            set {
                this.cbChangePassword.Checked = value;
            }
        }
        [DefaultValue(true)]
        public bool ChangePasswordControlVisible {
            get {
                return this.cbChangePassword.Visible;
            }
            set {
                this.cbChangePassword.Visible = value;
                if (value) {
                    // The last row style is the checkbox row, which the designer sizes at an
                    // absolute 25; setting it to 0 collapses the row so the space is not left
                    // blank.
                    this.TableLayoutPanel1.RowStyles[this.TableLayoutPanel1.RowStyles.Count - 1].Height = 25;
                } else {
                    this.TableLayoutPanel1.RowStyles[this.TableLayoutPanel1.RowStyles.Count - 1].Height = 0;
                }
            }
        }
        [DefaultValue(true)]
        public bool UsernameEnabled {
            get {
                return this.txtUsername.Enabled;
            }
            set {
                this.txtUsername.Enabled = value;
                this.lblUsername.Enabled = value;
                // A disabled username also stops triggering validation, and the handler treats it
                // as valid; focus moves on to the password editor.
                this.txtUsername.CausesValidation = value;
                if (!value) {
                    this.txtPassword.Focus();
                }
            }
        }
        public Func<string, int, bool> DuplicateUsernameCheck {
            get {
                return this._duplicatUsernameCheckHandler;
            }
            set {
                this._duplicatUsernameCheckHandler = value;
            }
        }
        public Infragistics.Win.Appearance ErrorAppearance {
            get {
                return this._errorAppearance;
            }
            set {
                this._errorAppearance = value;
                this.UltraValidator1.ErrorAppearance = this._errorAppearance;
            }
        }
        public PasswordRequirements PasswordRequirements {
            get {
                return this._passwordRequirements;
            }
            set {
                this._passwordRequirements = value;
                // The label text is rebuilt on every assignment, including null, which shows the
                // "No Password Requirements" heading.
                SetPasswordRequirementsMessage(this._passwordRequirements);
            }
        }
        /// <summary>
        /// Builds markup for the formatted label, one "&lt;br /&gt;"-terminated line per active
        /// rule. For example, MinRequiredDigits = 2 gives "At least 2 digits.&lt;br /&gt;", while 1
        /// gives "At least 1 digit.". The Environment.NewLine pieces are plain text added before
        /// some lines.
        /// </summary>
        private void SetPasswordRequirementsMessage(PasswordRequirements reqs) {
            string msg = "";

            if (reqs != null) {
                if (reqs.AreDigitsRequired) {
                    msg += "At least " + reqs.MinRequiredDigits + " digit" + (reqs.MinRequiredDigits > 1 ? "s" : "") + ".<br />";
                }

                if (reqs.AreLettersRequired) {
                    msg += "At least " + reqs.MinRequiredLetters + " letter" + (reqs.MinRequiredLetters > 1 ? "s" : "") + ".<br />";
                }

                if (reqs.AreLowercaseLettersRequired) {
                    msg += Environment.NewLine;
                    msg += "At least " + reqs.MinRequiredLowercaseLetters + " lowercase letter" + (reqs.MinRequiredLowercaseLetters > 1 ? "s" : "") + ".<br />";
                }

                if (reqs.AreUppercaseLettersRequired) {
                    msg += Environment.NewLine;
                    msg += "At least " + reqs.MinRequiredUppercaseLetters + " uppercase letter" + (reqs.MinRequiredUppercaseLetters > 1 ? "s" : "") + ".<br />";
                }

                if (reqs.AreSpecialCharactersRequired) {
                    msg += Environment.NewLine;
                    msg += "At least " + reqs.MinRequiredSpecialCharacters + " special character" + (reqs.MinRequiredSpecialCharacters > 1 ? "s" : "") + ".<br />";
                }

                // A minimum length of 0 or 1 adds no line here.
                if (reqs.MinLength > 1) {
                    msg += Environment.NewLine;
                    msg += "At least " + reqs.MinLength + " characters long.<br />";
                }

                if (reqs.DenyConsecutiveCharacters) {
                    msg += "Cannot contain 3 or more consecutive identical letters.<br />";
                }

                // The username and reuse rules appear only when the object is the
                // PasswordChangeAdditionalData subtype.
                if (reqs is PasswordChangeAdditionalData) {
                    PasswordChangeAdditionalData dat = ((PasswordChangeAdditionalData)reqs);
                    if (dat.DenyPasswordContainUsername) {
                        msg += "Cannot contain your username.<br />";
                    }
                    if (dat.DenyPreviousPasswords) {
                        msg += "Cannot reuse a previously used password.<br />";
                    }
                }
            }

            // Any rule line puts the heading and intro in front and wraps the lines in a paragraph
            // tag.
            if (!String.IsNullOrEmpty(msg)) {
                msg = "<b>Password Requirements</b><br />The password must meet the following requirements: <p>" + msg + "</p>";
            } else {
                msg = "<b>No Password Requirements</b>";
            }

            this.lblPasswordReqsDesc.Value = msg;
        }
        [DefaultValue(true)]
        public bool EnableValidation {
            get {
                return this._bValidationEnabled;
            }
            set {
                this._bValidationEnabled = value;
            }
        }
        public bool IsValid {
            get {
                // Runs a full validation pass on each read, which fires the Validating handler for
                // every control and refreshes error appearances.
                return UltraValidator1.Validate(false, true).IsValid;
            }
        }
        #endregion
        
        public void FocusFirstInvalidControl() {
            // Errors[0] is read only after IsValid is false, so at least one error is expected.
            var r = UltraValidator1.Validate(false, false);

            if (!r.IsValid) {
                r.Errors[0].ValidationSettings.Control.Focus();
            }
        }
        public void FocusUsername() {
            this.txtUsername.Focus();
        }

        /// <summary>
        /// Validate the entered data according to the business rules
        /// </summary>
        private void UltraValidator1_Validating(object sender, ValidatingEventArgs e) {
            // If this is the username
            if (e.Control == txtUsername) {
                // A disabled username passes without the empty or duplicate checks.
                if (!UsernameEnabled) {
                    e.IsValid = true;
                    return;
                }

                // If this is the username, check that there is not a duplicate
                if (e.Status == ValidationStatus.EmptyValue) {
                    e.ValidationSettings.NotificationSettings.Text = "You must specify a Username.";
                    e.IsValid = false;
                } else if (DuplicateUsernameCheck != null) {
                    var isDuplicate = DuplicateUsernameCheck(txtUsername.Text, ProfileId);
                    e.IsValid = !isDuplicate;
                    if (isDuplicate) {
                        e.ValidationSettings.NotificationSettings.Text = "This Username already exists.";
                    }
                }
            }
            // If this is the password...
            else if (e.Control == txtPassword) {
                // This return, like the other early returns in the password branch, skips the
                // appearance update and the _bIsValid assignment at the end of the method.
                if (e.Status == ValidationStatus.EmptyValue) {
                    e.ValidationSettings.NotificationSettings.Text = "You must specify a Password.";
                    e.IsValid = false;
                    return;
                }

                if (this._passwordRequirements != null) {
                    // The text of the returned enum value is added to the message as is, so the
                    // user sees its member names.
                    var failureReasons = _passwordRequirements.CheckRequirements(txtPassword.Text);

                    // Invalid Password -- does not meet requirements
                    if (failureReasons != PasswordRequirementsFailureReasons.NoError) {
                        e.IsValid = false;
                        e.ValidationSettings.NotificationSettings.Text = "Some password requirements were not met: " + failureReasons.ToString();
                        return;
                    }
                }

                // The username rule is checked on its own only for PasswordChangeAdditionalData
                // that enables DenyPasswordContainUsername.
                if (_passwordRequirements != null && _passwordRequirements is PasswordChangeAdditionalData 
                    && ((PasswordChangeAdditionalData) _passwordRequirements).DenyPasswordContainUsername
                    && PasswordRequirements.PasswordContains(this.txtPassword.Text, this.Username, true))
                {
                    e.IsValid = false;
                    e.ValidationSettings.NotificationSettings.Text = "The password cannot contain your username.";
                    return;
                }

                // If the confirmation has a value, check that they are the same
                if (this.txtConfirmPassword.TextLength > 0) {
                    e.IsValid = ValidateConfirmationPassword();
                    if (!e.IsValid) {
                        e.ValidationSettings.NotificationSettings.Text = "The passwords must match.";
                    }
                }
            }
            // If this is confirmation password...
            else if (e.Control == txtConfirmPassword) {
                if (e.Status == ValidationStatus.EmptyValue) {
                    e.ValidationSettings.NotificationSettings.Text = "You must confirm the password.";
                }
                // Validity always comes from the equality test. For example, password "abc" with
                // an empty confirmation fails and shows "You must confirm the password.", while a
                // non-empty mismatch keeps whatever message text was set before.
                e.IsValid = ValidateConfirmationPassword();
            }

            // Highlight any control in error by setting the Appearance to use
            if (e.Control is TextEditorControlBase) {
                // Index 0 holds the appearance saved in the constructor, so a corrected field
                // returns to its normal look.
                var control = (TextEditorControlBase)e.Control;
                if (e.IsValid) {
                    control.Appearance = control.Appearances[0];
                } else {
                    control.Appearance = _errorAppearance;
                }
            }

            _bIsValid = e.IsValid;
        }
        /// <summary>
        /// Validate the confirm password properly
        /// </summary>
        private bool ValidateConfirmationPassword() {
            // string.Equals compares ordinally and is case-sensitive, so "Abc" and "abc" do not
            // match.
            if (!txtPassword.Text.Equals(txtConfirmPassword.Text)) {
                return false;
            }
            return true;
        }
    }
}
