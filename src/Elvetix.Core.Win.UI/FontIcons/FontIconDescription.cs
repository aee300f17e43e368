/*
 * Binds one glyph character to the font family it is drawn from and renders it as a square bitmap.
 * CreateImage shrinks the font until the glyph fits, while CreateImage2 passes a fixed font size
 * to IconFontHelper. IconFontHelper sets IsValid to false on its placeholder for unknown keys.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;

namespace Elvetix.Core.Win.UI.FontIcons {
	public class FontIconDescription {
		public string Name { get; set; }
		public char Code { get; set; }
		public FontFamily FontFamily { get; set; }
		public bool IsValid { get; set; } = true;

		public Font CreateFont(float emSize) {
			return new Font(this.FontFamily, emSize);
		}

		public Image CreateImage(int size, Color foreColor, Color backColor) {
			Bitmap image = new Bitmap(size, size, PixelFormat.Format32bppArgb);
			FontFamily fontFamily = this.FontFamily;
			var text = this.Code.ToString();
			using(var g = Graphics.FromImage(image)) {
				g.TextRenderingHint = TextRenderingHint.AntiAlias;
				// Starts at a pixel size equal to the image side and steps down by one until the
				// measured text fits both ways; if the glyph measures 18 wide at 16 px, 15 is
				// tried next. Reaching 0 leaves the bitmap blank.
				for(int fontSize = size; ; ) {
					using(Font font = new Font(fontFamily, fontSize, GraphicsUnit.Pixel))
					using(Brush textBrush = new SolidBrush(foreColor)) {
						SizeF textSize = g.MeasureString(text, font);
						if(textSize.Width > size || textSize.Height > size) {
							fontSize--;
							if(fontSize <= 0)
								break;
							continue;
						}
						float x = ((float)size - textSize.Width) / 2;
						float y = ((float)size - textSize.Height) / 2;
						g.DrawString(text, font, textBrush, new PointF(x, y));
					}
					break;
				}
			}
			return image;
		}

		public Image CreateImage2(int imageSize, int fontSize, Color foreColor, Color backColor) {
			return IconFontHelper.CreateImage2(this.FontFamily, this.Code.ToString(), imageSize, fontSize, foreColor, backColor);
		}
	}
}
