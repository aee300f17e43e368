/*
 * Works like the regular module but for the solid font: each TtfFont read opens the embedded
 * fa-solid resource and copies it whole into a new array.
 */
using System.IO;
using System.Linq;
using System.Reflection;

namespace Elvetix.Core.Win.UI.FontIcons {
	public class FontAwesomeSolidModule : IconFontDescriptor {
		public override byte[] TtfFont {
			get {
				using(Stream rs = Assembly.GetExecutingAssembly().GetManifestResourceStream("Elvetix.Core.Win.UI.IconFontResources.fa-solid.ttf")) {
					byte[] buffer = new byte[rs.Length];
					rs.Read(buffer, 0, buffer.Length);
					return buffer;
				}
			}
		}

		public override IconValue[] Icons {
			get { return IconFontDescriptor.GetIconsFromType(typeof(FontAwesomeSolidIcons)).ToArray(); }
		}
	}
}
