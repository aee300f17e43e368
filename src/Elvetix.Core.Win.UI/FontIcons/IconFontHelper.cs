/*
 * Keeps a process-wide registry of icon fonts and turns icon keys into drawn glyph bitmaps. The
 * static constructor registers each module through With, which copies the module's font bytes into
 * unmanaged memory, loads them into one shared PrivateFontCollection and indexes the module's
 * icons by key. Lookups walk the modules in registration order, so the first module holding a key
 * wins. Dispose releases the collection and then the unmanaged buffers.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Linq;
using System.Runtime.InteropServices;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI.FontIcons {
	public static class IconFontHelper {
		public enum PrivateFontType {
			FontAwesome,
			Gartetec,
			Ionicons
		}

		public static string FONT_AWESOME = "FontAwesome";
		public static string FONT_GARTETEC = "icomoon";
		public static string FONT_IONICONS = "Ionicons";

		/// <summary>
		/// State shared by all members: the private font collection, the unmanaged copy of each
		/// font's bytes, and one IconInfo per registered module in registration order.
		/// </summary>
		private static PrivateFontCollection _pfc;
		private static List<IntPtr> _lsBuffers;
		private static List<IconInfo> _lsIconModules;
		/// <summary>
		/// Returned for empty or unknown keys; it is one shared instance that draws a space in the
		/// generic sans serif family.
		/// </summary>
		private static FontIconDescription InvalidFontIcon = new FontIconDescription { FontFamily = FontFamily.GenericSansSerif, Code = ' ', Name = "Invalid", IsValid = false };

		private class IconInfo {
			public IconInfo() {
				// Keys match ignoring case, so far-Home and far-home find the same icon.
				this.Icons = new Dictionary<string, IconValue>(StringComparer.OrdinalIgnoreCase);
			}

			public FontFamily Font { get; set; }
			public Dictionary<string, IconValue> Icons { get; set; }
		}

		static IconFontHelper() {
			_pfc = new PrivateFontCollection();
			_lsBuffers = new List<IntPtr>();
			_lsIconModules = new List<IconFontHelper.IconInfo>();

			With(new FontAwesomeRegularModule());
			With(new FontAwesomeSolidModule());
			With(new FontAwesomeLightModule());
			With(new FontAwesomeBrandModule());
			With(new IoniconsFontModule());
			With(new GartetecFontModule());
			With(new MaterialRegularModule());
			With(new MaterialOutlinedModule());
		}

		/// <summary>
		/// Reads TtfFont and Icons once each. A key repeated within one module makes Dictionary.Add
		/// throw; the same key in two modules is allowed, and the earlier module wins lookups.
		/// </summary>
		public static void With(IconFontDescriptor fontModule) {
			IconInfo iconInfo = new IconInfo();
			// Where this check fails, nothing is registered, so every lookup yields the invalid
			// placeholder or null.
			if(IsOtfFontSupported) {
				iconInfo.Font = LoadFont(_pfc, fontModule.TtfFont);
				foreach(IconValue icon in fontModule.Icons) {
					iconInfo.Icons.Add(icon.Key, icon);
				}
				_lsIconModules.Add(iconInfo);
			}
		}
		static bool IsOtfFontSupported {
			get {
				OperatingSystem os = Environment.OSVersion;
				// True only for Windows NT versions above 6.1, such as 6.2; versions 6.1 and 5.x
				// are rejected.
				return os.Platform == PlatformID.Win32NT && (os.Version.Major > 6 || (os.Version.Major == 6 && os.Version.Minor > 1));
			}
		}

		public static FontIconDescription GetIconDescription(string key) {
			if(String.IsNullOrEmpty(key)) {
				return InvalidFontIcon;
			}
			// Braces are stripped and a bare fa- prefix is mapped to far-, so {fa-home} is looked
			// up as far-home.
			key = key.TrimStart('{').TrimEnd('}');
			if(key.StartsWith("fa-")) {
				key = "far-" + key.Substring("fa-".Length);
			}
			foreach(var item in _lsIconModules) {
				if(item.Icons.ContainsKey(key)) {
					return new FontIconDescription {
						Name = item.Icons[key].Key,
						Code = item.Icons[key].Character,
						FontFamily = item.Font,
						IsValid = true
					};
				}
			}
			return InvalidFontIcon;
		}

		private static FontFamily LoadFont(PrivateFontCollection pfc, byte[] fontData) {
			IntPtr ptrData = Marshal.AllocCoTaskMem(fontData.Length);
			// The buffer is recorded before the copy so that Dispose can free it, and it is kept
			// because the collection reads the font from this memory while the font is in use.
			_lsBuffers.Add(ptrData);
			Marshal.Copy(fontData, 0, ptrData, fontData.Length);
			List<string> namesBefore = pfc.Families.Select(f => f.Name).ToList();
			pfc.AddMemoryFont(ptrData, fontData.Length);
			// Picks the family that was not in the collection before the add; a font whose family
			// is already in the collection falls back to the last family.
			FontFamily[] families = pfc.Families;
			return families.FirstOrDefault(f => !namesBefore.Contains(f.Name)) ?? families.Last();
		}

		/// <summary>
		/// The collection is disposed first, before the memory its fonts were loaded from is freed.
		/// </summary>
		public static void Dispose() {
			_pfc.Dispose();
			foreach(var item in _lsBuffers) {
				Marshal.FreeCoTaskMem(item);
			}
			_lsBuffers.Clear();
		}

		/// <summary>
		/// Matches family names ignoring case and returns null when no family matches.
		/// </summary>
		private static FontFamily GetFont(string fontName) {
			for(int i = 0; i < _pfc.Families.Length; i++) {
				FontFamily family = _pfc.Families[i];
				if(String.Equals(family.Name, fontName, StringComparison.OrdinalIgnoreCase)) {
					return family;
				}
			}
			return null;
		}

		/// <summary>
		/// Unlike GetIconDescription, this uses the key as given, with no brace trimming and no fa-
		/// mapping.
		/// </summary>
		public static IconValue GetIcon(string key) {
			if(String.IsNullOrEmpty(key)) {
				return null;
			}
			foreach(var item in _lsIconModules) {
				if(item.Icons.ContainsKey(key)) {
					return item.Icons[key];
				}
			}
			return null;
		}

		/// <summary>
		/// The icon of the given font named by the enum member (FaChartLine in FontAwesomeRegular is
		/// "far-chart-line"), drawn size pixels square in the control text colour.
		/// </summary>
		public static Image GetIcon(IconFont font, FontAwesomeRegularIcon icon, int size) {
			// The prefix is picked by the IconFont's integer value, so the enum's members must
			// line up with this order.
			string[] prefixes = { "far", "fas", "fal", "fab" };
			// Drops the first two characters, puts a hyphen before each capital except the first
			// remaining one, then lowercases: FaArrowAltUp becomes arrow-alt-up.
			string name = System.Text.RegularExpressions.Regex.Replace(icon.ToString().Substring(2), "(?<=.)([A-Z])", "-$1").ToLowerInvariant();
			return CreateImage(prefixes[(int)font] + "-" + name, size, SystemColors.ControlText, Color.Transparent);
		}

		public static Image CreateImage(string iconKey, int size, Color foreColor, Color backColor) {
			FontIconDescription d = GetIconDescription(iconKey);
			if(d == null)
				return null;
			return d.CreateImage(size, foreColor, backColor);
		}

		public static Image CreateImage2(string iconKey, int imageSize, int fontSize, Color foreColor, Color backColor) {
			FontIconDescription d = GetIconDescription(iconKey);
			if(d == null)
				return null;
			return d.CreateImage2(imageSize, fontSize, foreColor, backColor);
		}

		public static Image CreateImage2(FontFamily ff, string value, int imageSize, int fontSize, Color foreColor, Color backColor) {
			Bitmap image = new Bitmap(imageSize, imageSize, PixelFormat.Format32bppArgb);
			using(var g = Graphics.FromImage(image)) {
				g.TextRenderingHint = TextRenderingHint.AntiAlias;
				using(Font font = new Font(ff, fontSize, GraphicsUnit.Pixel))
				using(Brush textBrush = new SolidBrush(foreColor)) {
					var size = g.MeasureString(value, font);
					// The font size is fixed and centring truncates to whole pixels: an image 32
					// wide and a glyph 20 wide give x = 6. A glyph wider than the image gets a
					// negative offset and is clipped.
					int x = (int)((imageSize - size.Width) / 2d);
					int y = (int)((imageSize - size.Height) / 2d);
					g.DrawString(value, font, textBrush, new PointF(x, y));
				}
			}
			return image;
		}
	}
}
