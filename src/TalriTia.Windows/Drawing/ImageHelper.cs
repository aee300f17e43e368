using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace TalriTia.Windows.Drawing
{
    public static class ImageHelper
    {
        /// <summary>
        /// A new image with img turned clockwise by angle degrees about its centre, on a canvas
        /// grown to the rotated bounds so that no corner is cut off.
        /// </summary>
        public static Image RotateImageNoClip(Image img, float angle)
        {
            double rad = angle * Math.PI / 180.0;
            double cos = Math.Abs(Math.Cos(rad)), sin = Math.Abs(Math.Sin(rad));
            int width = (int)Math.Round(img.Width * cos + img.Height * sin);
            int height = (int)Math.Round(img.Width * sin + img.Height * cos);

            var rotated = new Bitmap(width, height);
            using (Graphics g = Graphics.FromImage(rotated))
            {
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.TranslateTransform(width / 2f, height / 2f);
                g.RotateTransform(angle);
                g.DrawImage(img, -img.Width / 2f, -img.Height / 2f, img.Width, img.Height);
            }
            return rotated;
        }

        /// <summary>
        /// img scaled with its proportions so that its longer side is maxSize. An image that
        /// already fits is returned itself unless enlarge is true.
        /// </summary>
        public static Image ScaleImageProportionately(Image img, int maxSize, bool enlarge)
        {
            int longer = Math.Max(img.Width, img.Height);
            if (longer <= maxSize && !enlarge)
                return img;
            double scale = (double)maxSize / longer;
            var size = new Size(Math.Max(1, (int)Math.Round(img.Width * scale)), Math.Max(1, (int)Math.Round(img.Height * scale)));
            var scaled = new Bitmap(size.Width, size.Height);
            using (Graphics g = Graphics.FromImage(scaled))
            {
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.DrawImage(img, new Rectangle(Point.Empty, size));
            }
            return scaled;
        }

        /// <summary>
        /// A copy of img covered by color at the given opacity (0 to 1), e.g. 0.5 and Black
        /// darken it by half.
        /// </summary>
        public static Image SetOpacity(Image img, float opacity, Color color)
        {
            var result = new Bitmap(img.Width, img.Height);
            using (Graphics g = Graphics.FromImage(result))
            using (var brush = new SolidBrush(Color.FromArgb((int)(opacity * 255), color)))
            {
                g.DrawImage(img, new Rectangle(0, 0, img.Width, img.Height));
                g.FillRectangle(brush, 0, 0, img.Width, img.Height);
            }
            return result;
        }
    }
}
