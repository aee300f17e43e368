using System.Drawing;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;

namespace Elvetix.Core.Win.UI
{
	/// <summary>
	/// A utility to format the text in a <see cref="UltraGridCell"/> as a URL (HyperLink)
	/// </summary>
	public class UrlCellStyleDrawFilter : IUIElementDrawFilter
	{
		#region IUIElementDrawFilter Members

		public bool DrawElement( DrawPhase drawPhase, ref UIElementDrawParams drawParams )
		{
			// Sets the link colour before the child elements draw, so the text picks it up.
			// Returning false lets the default drawing go on.
			if( drawPhase == DrawPhase.BeforeDrawChildElements )
			{
				drawParams.AppearanceData.ForeColor = SystemColors.HotTrack;
				return false;
			} // if

			return false;
		} // DrawElement

		public DrawPhase GetPhasesToFilter( ref UIElementDrawParams drawParams )
		{
			// Only text sections of formatted link labels are filtered; every other element
			// returns None and is drawn unchanged.
			if ( drawParams.Element is Infragistics.Win.FormattedLinkLabel.TextSectionUIElement )
			{
				UIElement targetElement = drawParams.Element.GetDescendant( typeof( Infragistics.Win.FormattedLinkLabel.TextSectionUIElement ) );
				return DrawPhase.BeforeDrawChildElements;
			}                

			return DrawPhase.None;
		} // GetPhasesToFilter

		#endregion
	} // class UrlCellStyleDrawFilter
} // namespace Intra.Core.Win.UI
