/*
 * Collects a new recipient's type, ID, name, e-mail address, time zone and a set of extra
 * recipient variables, and turns them into a RecipientRecord. The constructor fills the type
 * option set, sets up validation, loads the time zone list and builds one caption and text editor
 * pair for each enabled variable description. Each of those editors is kept in a dictionary keyed
 * by the variable's ID. Pressing OK runs the validator and sets DialogResult to OK only when every
 * check passes. Reading Recipient builds a new record from the current control values each time.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Elvetix.Contracts.Data.Recipient;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Elvetix.Core.Config;
using Elvetix.Core.Vars;

namespace Elvetix.Core.Win.UI.Controls {
    public partial class AddNewRecipientDialog : Form {

        /// <summary>
        /// Maps each variable description ID to the editor built for it, and
        /// GenerateRecipientRecord copies every editor's Text into RecipVars under that key.
        /// Dictionary.Add throws ArgumentException on a repeated key, so two enabled descriptions
        /// with the same Id make the constructor throw.
        /// </summary>
        private Dictionary<int, Control> _hshRecipVarTextBoxes;

        /// <summary>
        /// Used only to check the ID field: a non-blank trimmed ID is valid only when Matches
        /// returns true for it.
        /// </summary>
        private ICondition _duplicateRecipCondition;

        private bool _bShowAddAsUserCheckbox;

        #region PUBLIC PROPERTIES

        [System.ComponentModel.DefaultValue(false)]
        public bool AddAsUser {
            get => cbAddAsUser.Checked;
            set => cbAddAsUser.Checked = value;
        }

        [System.ComponentModel.DefaultValue(false)]
        public bool ShowAddAsUser {
            get => _bShowAddAsUserCheckbox;
            // Keeps the requested value in its own field as well as showing or hiding the
            // checkbox.
            set {
                _bShowAddAsUserCheckbox = value;
                cbAddAsUser.Visible = value;
            }
        }

        #endregion


        #region BASIC CONSTRUCTOR AND SET/GET DATA METHODS

        public AddNewRecipientDialog(
            ElvetixVarDescriptionCollection recipVars,
            ICondition duplicateRecipCondition) {
            InitializeComponent();
            _duplicateRecipCondition = duplicateRecipCondition;

            _hshRecipVarTextBoxes = new Dictionary<int, Control>();

            txtEmpID.AccessibleName = @"Employee ID";
            txtEmailAddress.AccessibleName = @"E-mail Address";
            cboTimeZones.AccessibleName = @"Time Zone";

            // Each item's DataValue is a RecipientType, and the RecipientType getter casts
            // CheckedItem.DataValue straight back to that enum.
            var tmpPersonType = new ValueListItem(RecipientType.Person, "Person") {
                Appearance = {
                    Image = ZenneRixUiHelper.SelectImage(
                        SharedResourceHelper.Recip_Person_Dark_Small,
                        SharedResourceHelper.Recip_Person_Dark_HighContrast_Small)
                }
            };
            opRecipientType.Items.Add(tmpPersonType);

            var tmpPlaceType = new ValueListItem(RecipientType.Place, "Place") {
                Appearance = {
                    Image = ZenneRixUiHelper.SelectImage(
                        SharedResourceHelper.Recip_Place_Dark_Small,
                        SharedResourceHelper.Recip_Place_Dark_HighContrast_Small)
                }
            };
            this.opRecipientType.Items.Add(tmpPlaceType);

            // Set the error appearance for all textboxes that we want to use validation on
            UltraValidator1.ErrorAppearance = ZenneRixUiHelper.TextBoxErrorAppearance;
            InitValidators();

            pnlRecipVars.SendToBack();

            cboTimeZones.ValueList = GetTimeZones();
            // Index 0 is the "<Default>" entry, which GetTimeZones always adds before the system
            // time zones.
            cboTimeZones.SelectedIndex = 0;

            // Now build the new panel with the recip vars filling pnlRecipVars.

            pnlRecipVars.Controls.Clear();

            var yStart = 5;
            var offset = 5;
            var controlSpacing = 8;
            var captionWidth = 100;
            // Editors start at x = 110 (caption width plus two offsets), and the width leaves one
            // more offset on the right. With a panel width of 379 this gives 379 - 100 - 10 - 5 =
            // 264.
            var textWidth = pnlRecipVars.Width - captionWidth - offset * 2 - offset;
            var idx = 0;
            foreach (ElvetixVarDescription tmpDesc in recipVars) {
                if (tmpDesc.Enabled) {
                    // Only enabled descriptions advance idx, so their tab indexes run 11, 12, 13
                    // and so on with no gaps where disabled ones are skipped.
                    idx += 1;
                    var txt = new UltraTextEditor {
                        Name = "txtRecipVar" + tmpDesc.Id,
                        NullTextAppearance = ZenneRixUiHelper.NullTextAppearance,
                        NullText = tmpDesc.Name,
                        Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right,
                        Tag = tmpDesc.Id,
                        Width = textWidth,
                        Location = new System.Drawing.Point(captionWidth + offset * 2, yStart),
                        AccessibleName = tmpDesc.Name,
                        TabIndex = 10 + idx
                    };
                    _hshRecipVarTextBoxes.Add(tmpDesc.Id, txt);

                    var cap = new Infragistics.Win.Misc.UltraLabel {
                        Anchor = AnchorStyles.Top | AnchorStyles.Left,
                        Appearance = { TextVAlign = VAlign.Middle },
                        Text = tmpDesc.Name + @":",
                        Width = captionWidth,
                        Height = txt.Height,
                        Location = new System.Drawing.Point(offset, yStart)
                    };

                    pnlRecipVars.Controls.Add(cap);
                    pnlRecipVars.Controls.Add(txt);

                    // The next row starts 8 pixels below this editor, so the rows stack from the
                    // top without overlapping.
                    yStart = txt.Bottom + controlSpacing;

                    // When an editor reaches or passes the panel's current height, the panel is
                    // stretched to the editor's bottom plus the spacing.
                    if (txt.Bottom >= pnlRecipVars.Height) {
                        pnlRecipVars.Height = txt.Bottom + controlSpacing;
                    }
                }
            }
        }

        #endregion


        #region VALIDATORS


        /// <summary>
        /// The ID field is checked every time its Text changes, and errors show at once; it is not
        /// required, because its real check is in UltraValidator1_Validating. Last name is
        /// required, and text that is empty after trimming counts as missing.
        /// </summary>
        private void InitValidators() {
            // Set the error appearance for all textboxes that we want to use validation on
            UltraValidator1.ErrorAppearance = ZenneRixUiHelper.TextBoxErrorAppearance;

            // And set the default display action from UltraValidator.
            UltraValidator1.NotificationSettings.Action = NotificationAction.DisplayImmediate;
            var empIdSettings = UltraValidator1.GetValidationSettings(txtEmpID);
            empIdSettings.ValidationPropertyName = "Text";
            empIdSettings.ValidationTrigger = ValidationTrigger.PropertyChanged;

            var lastNameSettings = UltraValidator1.GetValidationSettings(txtLastName);
            lastNameSettings.ValidationTrigger = ValidationTrigger.PropertyChanged;
            lastNameSettings.IsRequired = true;
            lastNameSettings.EmptyValueCriteria = EmptyValueCriteria.WhenTrimmedTextIsEmpty;
        }

        #endregion


        #region STATIC METHODS

        /// <summary>
        /// Returns a "&lt;Default&gt;" entry with an empty-string value, followed by one entry per
        /// system time zone in the order GetSystemTimeZones returns them, with the zone's Id as the
        /// value and its DisplayName as the text.
        /// </summary>
        public static ValueList GetTimeZones() {
            var tmpList = new ValueList();
            tmpList.ValueListItems.Add("", "<Default>");
            foreach (TimeZoneInfo tmpInfo in TimeZoneInfo.GetSystemTimeZones()) {
                tmpList.ValueListItems.Add(tmpInfo.Id, tmpInfo.DisplayName);
            }
            return tmpList;
        }

        #endregion


        #region Event Handlers

        /// <summary>
        /// The getter reads the checked option. The setter reshapes the name fields: Place hides
        /// first name, relabels last name as a location name and spans it over two columns, while
        /// Person restores both fields. Any other value changes nothing.
        /// </summary>
        public RecipientType RecipientType {
            get => (RecipientType)opRecipientType.CheckedItem.DataValue;
            set {
                if (value == RecipientType.Place) {
                    txtFirstName.Visible = false;
                    txtLastName.NullText = "Location Name";

                    txtLastName.AccessibleName = "Location Name";
                    TableLayoutPanel2.SetColumnSpan(txtLastName, 2);

                    this.Text = "Add New Location...";
                    opRecipientType.Value = RecipientType.Place;
                } else if (value == RecipientType.Person) {
                    txtFirstName.Visible = true;
                    txtLastName.NullText = "Last Name";
                    txtFirstName.NullText = "First Name";

                    txtLastName.AccessibleName = "Last Name";
                    txtFirstName.AccessibleName = "First Name";
                    TableLayoutPanel2.SetColumnSpan(txtLastName, 1);

                    this.Text = "Add New Person...";
                    opRecipientType.Value = RecipientType.Person;
                }
            }
        }

        /// <summary>
        /// Only assigning null has an effect, and it calls Clear; a non-null assignment is ignored.
        /// </summary>
        public RecipientRecord Recipient {
            get => GenerateRecipientRecord();
            set {
                if (value == null) {
                    Clear();
                }
            }
        }

        private void Clear() { }

        #endregion

        /// <summary>
        /// Download and Status are always 0 and 1. TimeZone is cast from the combo value, so the
        /// "&lt;Default&gt;" entry yields an empty string.
        /// </summary>
        private RecipientRecord GenerateRecipientRecord() {
            var retval = new RecipientRecord {
                RecipientType = RecipientType,
                EmailAddress = txtEmailAddress.Text,
                EmpId = txtEmpID.Text,
                LastName = txtLastName.Text,
                FirstName = txtFirstName.Text,
                Download = 0,
                Status = 1,
                TimeZone = (string)cboTimeZones.Value
            };

            foreach (var tmpKvp in _hshRecipVarTextBoxes) {
                retval.RecipVars.SetValue(tmpKvp.Key, tmpKvp.Value.Text);
            }
            return retval;
        }

        /// <summary>
        /// Sends the user's choice through the RecipientType setter so the field layout and title
        /// follow it.
        /// </summary>
        private void opRecipientType_ValueChanged(object sender, EventArgs e) {
            RecipientType = (RecipientType)opRecipientType.CheckedItem.DataValue;
        }

        /// <summary>
        /// On failure, focus moves to the control of the first error and DialogResult is left
        /// unchanged, so the dialog stays open. Assigning DialogResult.OK is what closes a modal
        /// form.
        /// </summary>
        private void ConfirmInput() {
            Infragistics.Win.Misc.Validation tmpValidation = UltraValidator1.Validate(false, true);

            if (!tmpValidation.IsValid) {
                tmpValidation.Errors[0].ValidationSettings.Control.Focus();
                return;
            }

            DialogResult = DialogResult.OK;
        }

        private void OkButton_Click(object sender, EventArgs e) {
            ConfirmInput();
        }

        /// <summary>
        /// For a person, returns the lowercased first initial followed by the trimmed, lowercased
        /// last name. For example, " Anna " and "Berg " give "aberg", and a first name alone gives
        /// just "a". A place, or both names empty or null, gives an empty string.
        /// </summary>
        public static string GenerateUsername(RecipientRecord recip) {
            if (recip.RecipientType == RecipientType.Place)
                return string.Empty; // Not a deterministic username here.

            var tmpNameFirst = recip.FirstName;
            var tmpNameLast = recip.LastName;

            // Trim and change to LOWER CASE
            if (tmpNameFirst != null)
                tmpNameFirst = tmpNameFirst.Trim().ToLower();

            if (tmpNameLast != null)
                tmpNameLast = tmpNameLast.Trim().ToLower();

            // Firstname Lastname
            // fLastname

            var tmpSuggestion = "";
            if (!string.IsNullOrEmpty(tmpNameFirst))
                tmpSuggestion = tmpNameFirst[0].ToString();

            if (!string.IsNullOrEmpty(tmpNameLast))
                tmpSuggestion += tmpNameLast;

            if (string.IsNullOrEmpty(tmpSuggestion))
                return string.Empty;

            return tmpSuggestion;
        }

        /// <summary>
        /// A blank or whitespace-only ID passes; any other ID passes only if the duplicate
        /// condition matches it. After every validation event, txtEmpID's appearance is set from
        /// e.IsValid.
        /// </summary>
        private void UltraValidator1_Validating(object sender, ValidatingEventArgs e) {
            if (e.Control == txtEmpID) {
                var tmpID = txtEmpID.Text.Trim();

                if (string.IsNullOrEmpty(tmpID)) {
                    // It doesn't matter if the ID is already in use or not; it is blank.
                    e.IsValid = true;
                } else {
                    e.IsValid = _duplicateRecipCondition.Matches(tmpID, null);
                }
            }

            if (e.IsValid) {
                txtEmpID.ResetAppearance();
            } else {
                txtEmpID.Appearance = UltraValidator1.ErrorAppearance;
            }
        }

        /// <summary>
        /// Focus is set here because a control can take focus only once the form is visible.
        /// </summary>
        private void AddNewRecipientDialog_Shown(object sender, EventArgs e) {
            txtLastName.Focus();
        }
    }
}
