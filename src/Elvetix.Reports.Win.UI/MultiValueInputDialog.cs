/*
 * Hosts a MultiValueFreeformInputControl above a strip of OK and Cancel buttons. Both buttons
 * close the form through their DialogResult, and callers reach the entered values through
 * EditorControl.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Elvetix.Reports.Win.UI
{
	/// <summary>
	/// Dialog around a MultiValueFreeformInputControl.
	/// </summary>
	public class MultiValueInputDialog : Form
	{
		private Button btnOK;
		private Button btnCancel;

		public MultiValueInputDialog()
		{
			this.EditorControl = new MultiValueFreeformInputControl();
			this.btnOK = new Button();
			this.btnCancel = new Button();
			var buttons = new FlowLayoutPanel();
			this.SuspendLayout();

			this.EditorControl.Dock = DockStyle.Fill;
			this.btnOK.Text = "OK";
			this.btnOK.DialogResult = DialogResult.OK;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.DialogResult = DialogResult.Cancel;
			buttons.Dock = DockStyle.Bottom;
			buttons.FlowDirection = FlowDirection.RightToLeft;
			buttons.Height = 34;
			// With right-to-left flow, the first control added sits at the right edge, so Cancel
			// ends up to the right of OK.
			buttons.Controls.Add(this.btnCancel);
			buttons.Controls.Add(this.btnOK);

			// Only CancelButton is set, so Escape closes with Cancel while Enter stays in the
			// multi-line box as a new line.
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(300, 240);
			// The button panel, added after the editor, is docked first, so the Fill editor takes
			// only the space left above it.
			this.Controls.Add(this.EditorControl);
			this.Controls.Add(buttons);
			this.MinimizeBox = false;
			this.MaximizeBox = false;
			this.ShowInTaskbar = false;
			this.ResumeLayout(false);
		}

		public MultiValueFreeformInputControl EditorControl { get; private set; }
	}
}
