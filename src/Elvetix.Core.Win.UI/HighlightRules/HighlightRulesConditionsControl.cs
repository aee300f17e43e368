/*
 * Edits a working copy of a highlight rule's conditions in a grid with New, Edit and Delete
 * buttons. SetConditions clones each incoming condition into _conditions and binds the grid to
 * that copy, so all changes made here act on the copies and reach the caller only through
 * GetConditions. The New and Edit paths both open HighlightRulesConditionDialog, fed with the
 * field list and user-defined flag stored by SetConditionValueList, so that call belongs before
 * the user can open a dialog. Each row shows a Description column filled from Condition.ToString,
 * and Edit and Delete are enabled only while the grid reports an active or selected data row.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.Misc;
using Elvetix.Core.HighlightRules;
using Infragistics.Win;
using TalriTia.Infragistics.Win.UltraWinGrid;

namespace Elvetix.Core.Win.UI.HighlightRules
{
    public partial class HighlightRulesConditionsControl : UserControl
    {
        #region Data Members
        private Elvetix.Core.HighlightRules.ConditionCollection _originalConditions; //Keep the original conditions in case they cancel out of the screen, so we don't mess with them
        private Elvetix.Core.HighlightRules.ConditionCollection _conditions;

        private const string COL_DISPLAY = "DISPLAYCOND"; //display

        private ValueList _conditionAllowedFields;
        private bool _bAllowConditionUserDefinedField;
        #endregion

        #region Constructor etc
        public HighlightRulesConditionsControl()
        {
            this.InitializeComponent();

            //Setup the displaylayout
            ZenneRixUiHelper.SetupGridSharedDisplayLayout(this.conditionsGrid);

            // Starting with an empty collection means GetConditions never returns null, even if
            // SetConditions is never called.
            _conditions = new Elvetix.Core.HighlightRules.ConditionCollection();
        }
        #endregion

        #region Public Methods
        public Elvetix.Core.HighlightRules.ConditionCollection GetConditions()
        {
            return _conditions;
        }

        /// <summary>
        /// A null argument gives an empty list; otherwise each condition is cloned in order, so a
        /// list of three yields three new objects in the same order. DataBind then rebuilds the
        /// rows, which raises InitializeRow to fill each description.
        /// </summary>
        public void SetConditions(Elvetix.Core.HighlightRules.ConditionCollection conditions)
        {
            _originalConditions = conditions;
            if (conditions == null)
            {
                _conditions = new Elvetix.Core.HighlightRules.ConditionCollection();
            }
            else
            {
                _conditions = new Elvetix.Core.HighlightRules.ConditionCollection();
                foreach (Condition condition in conditions)
                {
                    _conditions.Add((Condition)condition.Clone()); //Copy the condition, so we don't write it (assign to it) later.
                }
            }

            conditionsGrid.DataSource = _conditions;
            conditionsGrid.DataBind();
        }
        #endregion

        #region Event Handlers
        private void btnNewCondition_Click(object sender, EventArgs e)
        {
            AddNewCondition();
        }

        private void conditionsGrid_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
            UltraGridBand band = e.Layout.Bands[0];

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect;

            //"Display" Column
            UltraGridColumn column = null;
            int currentPosition = 0;
            // The unbound display column is added only on the first layout pass; later passes
            // reuse it, so Add is never called twice with the same key.
            if (!band.Columns.Exists(COL_DISPLAY))
            {
                column = band.Columns.Add(COL_DISPLAY);
            }
            else
            {
                column = band.Columns[COL_DISPLAY];
            }
            column.Header.Caption = "Description";
            // The post-increment puts the description column at visible position 0.
            column.Header.VisiblePosition = currentPosition++;
            column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit;
        }

        private void conditionsGrid_InitializeRow(object sender, InitializeRowEventArgs e)
        {
            this.UpdateConditionsGridRow(e.Row);
        }

        private void HighlightRulesConditionsControl_Load(object sender, EventArgs e)
        {
            // Rebinding here covers the case where SetConditions was not called before the control
            // loaded, then sets the buttons for the current selection.
            conditionsGrid.DataSource = _conditions;
            UpdateButtonStates();
        }

        private void btnDeleteCondition_Click(object sender, EventArgs e)
        {
            DeleteSelectedRows();
        }

        private void conditionsGrid_AfterSelectChange(object sender, AfterSelectChangeEventArgs e)
        {
            UpdateButtonStates();
        }

        private void btnEditCondition_Click(object sender, EventArgs e)
        {
            EditActiveCondition();
        }

        private void conditionsGrid_DoubleClickRow(object sender, DoubleClickRowEventArgs e)
        {
            EditActiveCondition();
        }

        #region Private Methods
        /// <summary>
        /// The dialog's condition is appended only when the user confirms with OK; cancelling
        /// leaves the list as it was. The button states are refreshed in both cases.
        /// </summary>
        private void AddNewCondition()
        {
            using (HighlightRulesConditionDialog dlg = new HighlightRulesConditionDialog())
            {
                dlg.StartPosition = FormStartPosition.CenterParent;
                dlg.SetConditionValueList(_conditionAllowedFields, _bAllowConditionUserDefinedField);
                if (dlg.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
                {
                    _conditions.Add(dlg.Condition);
                    conditionsGrid.DataBind();
                }
            }
            this.UpdateButtonStates();
        }

        /// <summary>
        /// The ref argument is replaced only on OK; on cancel it keeps the value passed in and the
        /// method returns false.
        /// </summary>
        public bool EditConditionDialog(ref Condition condition)
        {
            bool bResult = false;
            using (HighlightRulesConditionDialog dlg = new HighlightRulesConditionDialog())
            {
                dlg.StartPosition = FormStartPosition.CenterParent;
                dlg.SetConditionValueList(_conditionAllowedFields, _bAllowConditionUserDefinedField);

                dlg.Condition = condition;

                if (dlg.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
                {
                    condition = dlg.Condition;
                    bResult = true;
                }
            }
            return bResult;
        }

        private void EditActiveCondition()
        {
            // Nothing happens unless a data row is active.
            if (conditionsGrid.ActiveRow != null && conditionsGrid.ActiveRow.IsDataRow)
            {
                Condition oldCondition = (Condition)conditionsGrid.ActiveRow.ListObject;
                // The index is taken before the dialog opens so the edited condition replaces the
                // old one at the same position.
                int oldIndex = _conditions.IndexOf(oldCondition);

                Condition newCondition = oldCondition;
                bool bEditedCondition = this.EditConditionDialog(ref newCondition);
                if (bEditedCondition)
                {
                    _conditions[oldIndex] = newCondition;
                    this.UpdateConditionsGridRow(conditionsGrid.ActiveRow);
                    conditionsGrid.DataBind();
                }
            }
        }

        private void DeleteSelectedRows()
        {
            // The rows are gathered before the confirmation box, so the count in the message
            // matches the rows removed; for example, two selected rows show "the selected 2
            // condition(s)".
            UltraGridRow[] selectedRows = UltraGridHelper.GetActiveAndSelectedDataRows(conditionsGrid, true);
            if (selectedRows != null)
            {

                if (MessageBox.Show("Are you sure that you want to delete the selected " + selectedRows.Length.ToString() + " condition(s)?",
                    "Delete Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                    MessageBoxDefaultButton.Button1) == DialogResult.Yes)
                {
                    foreach (UltraGridRow row in selectedRows)
                    {
                        // Removal is by object reference from the working list.
                        _conditions.Remove((Condition)row.ListObject);
                    }
                }
            }

            // Rebinding and the button refresh run even when the user answers No or nothing was
            // selected.
            conditionsGrid.DataBind();
            UpdateButtonStates();
        }

        /// <summary>
        /// Called from InitializeRow and after an edit, so the text follows the object currently
        /// bound to the row.
        /// </summary>
        private void UpdateConditionsGridRow(UltraGridRow row)
        {
            Condition condition = (Condition)row.ListObject;

            //Set the Display
            // The description text comes from Condition.ToString().
            row.Cells[COL_DISPLAY].Value = condition.ToString();
        }

        private void UpdateButtonStates()
        {
            UltraGridRow[] selectedRows = UltraGridHelper.GetActiveAndSelectedDataRows(conditionsGrid, true);
            // A null result and an empty array both count as no selection and disable both
            // buttons.
            bool bHasSelection = selectedRows != null && selectedRows.Length > 0;

            this.btnEditCondition.Enabled = bHasSelection;
            this.btnDeleteCondition.Enabled = bHasSelection;
        }
        #endregion

        /// <summary>
        /// The list and flag are kept and passed to every dialog opened after this call.
        /// </summary>
        public void SetConditionValueList(Infragistics.Win.ValueList valueList, bool bAllowUserDefined)
        {
            _conditionAllowedFields = valueList;
            _bAllowConditionUserDefinedField = bAllowUserDefined;
        }
        #endregion
    }
}
