using System;
using System.Drawing;
using System.Windows.Forms;

namespace TalriTia.Windows.Drawing
{
    public static class DrawingUtils
    {
        /// <summary>
        /// A bitmap of the control as it is drawn, children included.
        /// </summary>
        public static Image CaptureWindowImage(Control control)
        {
            var bmp = new Bitmap(Math.Max(1, control.Width), Math.Max(1, control.Height));
            control.DrawToBitmap(bmp, new Rectangle(Point.Empty, bmp.Size));
            // Mono's DrawToBitmap draws no child controls: each visible one is drawn at its place, back to front.
            using (Graphics g = Graphics.FromImage(bmp))
                for (int i = control.Controls.Count - 1; i >= 0; i--)
                    if (control.Controls[i].Visible)
                        using (Image child = CaptureWindowImage(control.Controls[i]))
                            g.DrawImage(child, control.Controls[i].Location);
            return bmp;
        }

        /// <summary>
        /// The same for the control of a window handle of this process.
        /// </summary>
        public static Image CaptureWindowImage(IntPtr hWnd)
        {
            return CaptureWindowImage(Control.FromHandle(hWnd));
        }

        /// <summary>
        /// The largest rectangle of size's proportions that fits in bounds, at bounds' location.
        /// </summary>
        public static Rectangle ScaleDimensions(Size size, Rectangle bounds)
        {
            double scale = Math.Min((double)bounds.Width / size.Width, (double)bounds.Height / size.Height);
            return new Rectangle(bounds.Location, new Size((int)(size.Width * scale), (int)(size.Height * scale)));
        }

        /// <summary>
        /// The rectangle moved so that its centre is the centre of outer; its size stays.
        /// </summary>
        public static Rectangle CenterRectangle(Rectangle rect, Rectangle outer)
        {
            return new Rectangle(outer.X + (outer.Width - rect.Width) / 2, outer.Y + (outer.Height - rect.Height) / 2, rect.Width, rect.Height);
        }
    }
}
