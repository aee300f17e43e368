/*
 * Swaps the editor's colours for those of EditAppearance while it is in edit mode. Entering edit
 * mode saves the current BackColor and ForeColor, then applies each non-empty colour of
 * EditAppearance; leaving edit mode writes the saved pair back.
 */
using System;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;

namespace TalriTia.Infragistics.Win.Editors
{
    /// <summary>
    /// A text editor that takes on EditAppearance while it is being edited (has the focus) and
    /// goes back to its own colours when editing ends.
    /// </summary>
    public class UltraTextEditor2 : UltraTextEditor
    {
        private System.Drawing.Color _backColor;
        private System.Drawing.Color _foreColor;

        public UltraTextEditor2()
        {
            AfterEnterEditMode += UltraTextEditor2_AfterEnterEditMode;
            AfterExitEditMode += UltraTextEditor2_AfterExitEditMode;
        }

        public Appearance EditAppearance { get; set; }

        private void UltraTextEditor2_AfterEnterEditMode(object sender, EventArgs e)
        {
            // The colours are saved before the null check, so they are taken afresh on every
            // entry, even when there is no EditAppearance.
            _backColor = BackColor;
            _foreColor = ForeColor;

            if (EditAppearance == null)
            {
                return;
            }

            // An empty colour leaves that colour of the editor as it is; for example, an
            // EditAppearance with only ForeColor set changes just the text colour.
            if (!EditAppearance.BackColor.IsEmpty)
            {
                BackColor = EditAppearance.BackColor;
            }

            if (!EditAppearance.ForeColor.IsEmpty)
            {
                ForeColor = EditAppearance.ForeColor;
            }
        }

        private void UltraTextEditor2_AfterExitEditMode(object sender, EventArgs e)
        {
            if (EditAppearance == null)
            {
                return;
            }

            // Both saved colours are written back, even one that EditAppearance left unchanged.
            BackColor = _backColor;
            ForeColor = _foreColor;
        }
    }
}
