/*
 * Supplies an icon font whose bytes are copied from an embedded manifest resource into a fresh
 * array on every TtfFont read, with icons reflected from FontAwesomeRegularIcons.
 */
using System.IO;
using System.Linq;
using System.Reflection;

namespace Elvetix.Core.Win.UI.FontIcons {
	public class FontAwesomeRegularModule : IconFontDescriptor {
		public override byte[] TtfFont {
			get {
				using(Stream rs = Assembly.GetExecutingAssembly().GetManifestResourceStream("Elvetix.Core.Win.UI.IconFontResources.fa-regular.ttf")) {
					byte[] buffer = new byte[rs.Length];
					rs.Read(buffer, 0, buffer.Length);
					return buffer;
				}
			}
		}

		public override IconValue[] Icons {
			get { return IconFontDescriptor.GetIconsFromType(typeof(FontAwesomeRegularIcons)).ToArray(); }
		}
	}
}
