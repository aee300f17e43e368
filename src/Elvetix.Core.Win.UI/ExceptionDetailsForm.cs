/*
 * Dialog that shows exception details as read-only, multi-line, resizable text. Its Close button
 * is the form's CancelButton, so Close or Esc dismisses it with DialogResult.Cancel.
 */
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Elvetix.Contracts;
using System.Drawing;
using Microsoft.Practices.EnterpriseLibrary.ExceptionHandling;
namespace Elvetix.Core.Win.UI
{
	public class ExceptionDetailsForm : Form
	{
		#region Private Fields

		private System.ComponentModel.IContainer components;
		private Infragistics.Win.UltraWinEditors.UltraTextEditor txtDetails;
		private UltraButton btnClose;
		#endregion

		#region Constructor
        public ExceptionDetailsForm()
        {
            InitializeComponent();
        }

		/// <summary>
		/// Reads and writes the text box directly, so it is only usable after the constructor has
		/// run InitializeComponent.
		/// </summary>
		public string ExceptionDetails
		{
			get
			{
				return (txtDetails.Text);
			}
			set
			{
				txtDetails.Text = value;
			}
		}

		#endregion

		#region Dispose Overload

		/// <summary>
		/// Disposes designer components only when disposing explicitly, then defers to the base
		/// form.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		#endregion Dispose

		#region InitializeComponent Method


		/// <summary>
		/// designer method
		/// </summary>
		private void InitializeComponent()
		{
			this.txtDetails = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
			this.btnClose = new Infragistics.Win.Misc.UltraButton();
			((System.ComponentModel.ISupportInitialize)(this.txtDetails)).BeginInit();
			this.SuspendLayout();
			// 
			// txtDetails
			// 
			this.txtDetails.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.txtDetails.Location = new System.Drawing.Point(2, 2);
			this.txtDetails.Multiline = true;
			this.txtDetails.Name = "txtDetails";
			this.txtDetails.ReadOnly = true;
			this.txtDetails.Size = new System.Drawing.Size(412, 342);
			this.txtDetails.TabIndex = 0;
			// 
			// btnClose
			// 
			this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnClose.Location = new System.Drawing.Point(339, 347);
			this.btnClose.Name = "btnClose";
			this.btnClose.Size = new System.Drawing.Size(75, 25);
			this.btnClose.TabIndex = 1;
			this.btnClose.Text = "Close";
			// 
			// ExceptionDetailsForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(416, 382);
			this.Controls.Add(this.btnClose);
			this.Controls.Add(this.txtDetails);
			this.Name = "ExceptionDetailsForm";
			this.Text = "ExceptionDetailsForm";
			((System.ComponentModel.ISupportInitialize)(this.txtDetails)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

        }
		#endregion InitializeComponent
	}
}
