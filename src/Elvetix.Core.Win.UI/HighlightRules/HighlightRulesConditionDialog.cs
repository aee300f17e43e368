/*
 * Modal form for editing one highlight rule Condition. The constructor lays out the editors in
 * code and fills the comparison and value-type lists from their enums. The Condition property
 * loads a whole Condition into the editors, and on read it builds a new one from them.
 * SetConditionValueList supplies the field choices and can run before or after a Condition is set,
 * because it carries the current field text over. OK closes the form only when a field is entered,
 * and Cancel closes it through the button's DialogResult.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Elvetix.Core.HighlightRules;

namespace Elvetix.Core.Win.UI.HighlightRules
{
    /// <summary>
    /// Edits one highlight rule condition: the field, the comparison, the value and how it
    /// compares (as text, with or without case, or as a number).
    /// </summary>
    public class HighlightRulesConditionDialog : Form
    {
        private readonly UltraComboEditor cboField = new UltraComboEditor();
        private readonly UltraComboEditor cboOperator = new UltraComboEditor();
        private readonly UltraComboEditor cboValueType = new UltraComboEditor();
        private readonly UltraTextEditor txtValue = new UltraTextEditor();
        private readonly CheckBox chkIgnoreCase = new CheckBox();
        private readonly UltraButton btnOK = new UltraButton();
        private readonly UltraButton btnCancel = new UltraButton();

        public HighlightRulesConditionDialog()
        {
            Text = "Condition";
            ClientSize = new Size(340, 200);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;

            // Rows are 30 pixels apart; AddRow puts the caption at the left and the editor at x
            // 100.
            AddRow("Field:", cboField, 12);
            AddRow("Comparison:", cboOperator, 42);
            AddRow("Value:", txtValue, 72);
            AddRow("Compare as:", cboValueType, 102);
            chkIgnoreCase.Text = "Ignore case";
            chkIgnoreCase.Location = new Point(100, 130);
            chkIgnoreCase.AutoSize = true;
            Controls.Add(chkIgnoreCase);

            foreach (ConditionComparisonOperator op in Enum.GetValues(typeof(ConditionComparisonOperator)))
            {
                cboOperator.Items.Add(op, op.ToString());
            }
            cboOperator.DropDownStyle = DropDownStyle.DropDownList;
            foreach (HighlightValueType type in Enum.GetValues(typeof(HighlightValueType)))
            {
                // Int32 is shown as Number, and every other value type is shown as Text.
                cboValueType.Items.Add(type, type == HighlightValueType.Int32 ? "Number" : "Text");
            }
            cboValueType.DropDownStyle = DropDownStyle.DropDownList;
            // A number comparison has no case, so the check box is disabled while Int32 is chosen.
            cboValueType.ValueChanged += (s, e) => chkIgnoreCase.Enabled = !HighlightValueType.Int32.Equals(cboValueType.Value);

            btnOK.Text = "OK";
            btnOK.Location = new Point(164, 162);
            btnOK.Size = new Size(80, 26);
            btnOK.Click += btnOK_Click;
            btnCancel.Text = "Cancel";
            btnCancel.Location = new Point(250, 162);
            btnCancel.Size = new Size(80, 26);
            btnCancel.DialogResult = DialogResult.Cancel;
            Controls.Add(btnOK);
            Controls.Add(btnCancel);
            AcceptButton = btnOK;
            CancelButton = btnCancel;

            // Runs the setter to load a default Condition into the editors; it must come after the
            // lists are filled so their values can be selected.
            Condition = new Condition();
        }

        private void AddRow(string caption, Control editor, int top)
        {
            Controls.Add(new UltraLabel { Text = caption, Location = new Point(12, top + 3), Size = new Size(84, 20) });
            editor.Location = new Point(100, top);
            editor.Size = new Size(228, 22);
            Controls.Add(editor);
        }

        /// <summary>
        /// The fields offered; with bAllowUserDefined, another field name can be typed.
        /// </summary>
        public void SetConditionValueList(ValueList valueList, bool bAllowUserDefined)
        {
            // Read before the list is replaced and set again afterwards, so a chosen or typed
            // field survives the change.
            string field = cboField.Text;
            // Uses a copy, so the editor does not share the caller's ValueList; null gives an
            // empty list.
            cboField.ValueList = valueList != null ? (ValueList)valueList.Clone() : new ValueList();
            cboField.DropDownStyle = bAllowUserDefined ? DropDownStyle.DropDown : DropDownStyle.DropDownList;
            SetField(field);
        }

        public Condition Condition
        {
            get
            {
                var condition = new Condition();
                // Value is set when a list item matched; otherwise the typed text is the field
                // name.
                condition.Field = cboField.Value != null ? Convert.ToString(cboField.Value) : cboField.Text;
                condition.ComparisonOperator = (ConditionComparisonOperator)cboOperator.Value;
                condition.ValueType = (HighlightValueType)cboValueType.Value;
                condition.Value = txtValue.Text;
                // Only string comparisons carry a StringComparison, and only one of the two
                // ordinal ones; number conditions get null.
                condition.StringComparisonType = condition.ValueType == HighlightValueType.String
                    ? (chkIgnoreCase.Checked ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal)
                    : (StringComparison?)null;
                return condition;
            }
            set
            {
                Condition condition = value ?? new Condition();
                SetField(condition.Field);
                cboOperator.Value = condition.ComparisonOperator;
                cboValueType.Value = condition.ValueType;
                txtValue.Text = condition.Value;
                // Any ignore-case variant ticks the box, so CurrentCultureIgnoreCase comes back
                // through the getter as OrdinalIgnoreCase.
                chkIgnoreCase.Checked = condition.StringComparisonType == StringComparison.OrdinalIgnoreCase
                    || condition.StringComparisonType == StringComparison.CurrentCultureIgnoreCase
                    || condition.StringComparisonType == StringComparison.InvariantCultureIgnoreCase;
            }
        }

        private void SetField(string field)
        {
            foreach (ValueListItem item in cboField.Items)
            {
                // The match ignores case: "customer" selects an item whose value is "Customer",
                // and the field takes the item's own spelling.
                if (string.Equals(Convert.ToString(item.DataValue), field, StringComparison.OrdinalIgnoreCase))
                {
                    cboField.Value = item.DataValue;
                    return;
                }
            }
            // With no match, the name is shown as typed text, and null is shown as empty.
            cboField.Text = field ?? string.Empty;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(cboField.Text))
            {
                // The form stays open until a field is given.
                MessageBox.Show(this, "Please choose a field.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DialogResult = DialogResult.OK;
        }
    }
}
