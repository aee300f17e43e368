/*
 * Supplies an icon font whose bytes come from a compiled resource property and whose icon list is
 * reflected from FontAwesomeLightIcons.
 */
namespace Elvetix.Core.Win.UI.FontIcons {
	using System.Linq;

	public class FontAwesomeLightModule : IconFontDescriptor {
		public override byte[] TtfFont {
			get { return Elvetix.Core.Win.UI.Properties.SharedResources.Font_Awesome_5_Pro_Light_300; }
		}

		public override IconValue[] Icons {
			get { return IconFontDescriptor.GetIconsFromType(typeof(FontAwesomeLightIcons)).ToArray(); }
		}
	}
}
