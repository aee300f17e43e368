/*
 * Background and text colors for a row; both are Color.Empty until set.
 */
using System.Drawing;


namespace Elvetix.Core.HighlightRules2
{
	public class RowAppearance
	{
		public RowAppearance()
		{
		}

		public Color BackColor { get; set; }
		public Color TextColor { get; set; }
	}
}
