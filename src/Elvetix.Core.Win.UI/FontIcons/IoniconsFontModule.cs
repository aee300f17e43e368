/*
 * Supplies the Ionicons font from a compiled resource property, with icons reflected from the
 * public static fields of IoniconsIcons.
 */
using System.Linq;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI.FontIcons {
	public class IoniconsFontModule : IconFontDescriptor {
		public override byte[] TtfFont {
			get { return SharedResources.ionicons; }
		}

		public override IconValue[] Icons {
			get { return IconFontDescriptor.GetIconsFromType(typeof(IoniconsIcons)).ToArray(); }
		}
	}
}
