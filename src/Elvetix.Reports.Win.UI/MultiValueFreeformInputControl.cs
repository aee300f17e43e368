using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Elvetix.Contracts.Data.Reports;

namespace Elvetix.Reports.Win.UI
{
	/// <summary>
	/// Free-form entry of the values of a multi-value report parameter, one value a line.
	/// </summary>
	public class MultiValueFreeformInputControl : UserControl
	{
		private TextBox textValues;

		public MultiValueFreeformInputControl()
		{
			this.textValues = new TextBox();
			this.textValues.Multiline = true;
			this.textValues.AcceptsReturn = true;
			this.textValues.ScrollBars = ScrollBars.Vertical;
			this.textValues.Dock = DockStyle.Fill;
			this.Controls.Add(this.textValues);
		}

		public ReportParameterFieldDefinition ParameterDefinition { get; set; }

		/// <summary>
		/// The entered values; empty lines are left out unless the parameter allows blanks.
		/// </summary>
		public List<string> Values
		{
			get
			{
				var values = new List<string>();
				bool allowBlank = this.ParameterDefinition != null && this.ParameterDefinition.AllowBlank;
				foreach (string line in this.textValues.Lines)
				{
					string value = line.Trim();
					if (value.Length > 0 || allowBlank)
						values.Add(value);
				}
				return values;
			}
			set
			{
				this.textValues.Lines = value == null ? new string[0] : value.ToArray();
			}
		}
	}
}
