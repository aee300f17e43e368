/*
 * Lets a user edit one template string in a form. The constructor builds a caption, a multi-line
 * text box, an insert list filled from a TemplateEditorMenuManager, and OK and Cancel buttons.
 * Callers set Caption and Template, show the form, and read Template back after an OK result.
 * Picking an insert entry puts its template text into the box, and OK closes the form only when
 * TemplateEngine can compile the text.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Elvetix.Core.Templates;

namespace Elvetix.Core.Win.UI.Templates
{
    /// <summary>
    /// Edits a template text; the menu's entries are inserted at the cursor, and OK accepts only a
    /// template that parses.
    /// </summary>
    public class TemplateEditorDialog : Form
    {
        private readonly UltraLabel lblCaption = new UltraLabel();
        private readonly TextBox txtTemplate = new TextBox();
        private readonly ComboBox cboInsert = new ComboBox();
        private readonly UltraButton btnOK = new UltraButton();
        private readonly UltraButton btnCancel = new UltraButton();

        public TemplateEditorDialog(TemplateEditorMenuManager menu)
        {
            Text = "Template Editor";
            ClientSize = new Size(460, 300);
            MinimizeBox = false;
            ShowInTaskbar = false;

            lblCaption.Location = new Point(12, 12);
            lblCaption.Size = new Size(436, 20);
            lblCaption.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtTemplate.Multiline = true;
            txtTemplate.ScrollBars = ScrollBars.Both;
            txtTemplate.AcceptsReturn = true;
            txtTemplate.Location = new Point(12, 36);
            txtTemplate.Size = new Size(436, 212);
            txtTemplate.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;

            cboInsert.DropDownStyle = ComboBoxStyle.DropDownList;
            cboInsert.Location = new Point(12, 262);
            cboInsert.Size = new Size(200, 24);
            cboInsert.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            // The list holds the KeyValuePair items themselves, so it shows each caption (Key)
            // while the handler later reads the text to insert from Value.
            cboInsert.DisplayMember = "Key";
            // With no manager or no entries the list is hidden and gets no handler, so nothing can
            // be inserted.
            if (menu != null && menu.Items.Count > 0)
            {
                foreach (KeyValuePair<string, string> item in menu.Items)
                {
                    cboInsert.Items.Add(item);
                }
                // SelectionChangeCommitted is raised for a choice the user makes, not for a
                // SelectedIndex set in code.
                cboInsert.SelectionChangeCommitted += cboInsert_SelectionChangeCommitted;
            }
            else
            {
                cboInsert.Visible = false;
            }

            btnOK.Text = "OK";
            btnOK.Location = new Point(282, 260);
            btnOK.Size = new Size(80, 26);
            btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            // OK has no DialogResult of its own, so a click leaves the form open until btnOK_Click
            // sets one, while Cancel and Esc close it at once.
            btnOK.Click += btnOK_Click;
            btnCancel.Text = "Cancel";
            btnCancel.Location = new Point(368, 260);
            btnCancel.Size = new Size(80, 26);
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnCancel.DialogResult = DialogResult.Cancel;
            CancelButton = btnCancel;
            Controls.AddRange(new Control[] { lblCaption, txtTemplate, cboInsert, btnOK, btnCancel });
        }

        public string Caption
        {
            get { return lblCaption.Text; }
            set { lblCaption.Text = value; }
        }

        public string Template
        {
            get { return txtTemplate.Text; }
            set { txtTemplate.Text = value; }
        }

        private void cboInsert_SelectionChangeCommitted(object sender, EventArgs e)
        {
            if (cboInsert.SelectedItem is KeyValuePair<string, string>)
            {
                // SelectedText replaces the selected text, or inserts at the caret when nothing is
                // selected.
                txtTemplate.SelectedText = ((KeyValuePair<string, string>)cboInsert.SelectedItem).Value;
                txtTemplate.Focus();
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            try
            {
                // The compiled result is discarded; compiling only shows whether the text throws.
                new TemplateEngine(Template).Compile();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, "The template is not valid: " + ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // Setting DialogResult closes a form shown with ShowDialog.
            DialogResult = DialogResult.OK;
        }
    }
}
