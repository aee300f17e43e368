using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace TalriTia.Windows.Drawing
{
    /// <summary>
    /// Monochrome (1 bit per pixel) bitmaps as label printers take them.
    /// </summary>
    public static class PcxConverter
    {
        /// <summary>
        /// A 1bpp copy of bmp: pixels brighter than half become white (bit set), the others black.
        /// </summary>
        public static Bitmap ConvertTo1bppBitmap(Bitmap bmp)
        {
            var result = new Bitmap(bmp.Width, bmp.Height, PixelFormat.Format1bppIndexed);
            BitmapData source = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            BitmapData target = result.LockBits(new Rectangle(0, 0, result.Width, result.Height), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed);
            try
            {
                for (int y = 0; y < bmp.Height; y++)
                {
                    for (int x = 0; x < bmp.Width; x++)
                    {
                        Color c = Color.FromArgb(Marshal.ReadInt32(source.Scan0, y * source.Stride + x * 4));
                        SetIndexedPixel(x, y, target, c.GetBrightness() > 0.5f);
                    }
                }
            }
            finally
            {
                result.UnlockBits(target);
                bmp.UnlockBits(source);
            }
            return result;
        }

        /// <summary>
        /// Sets (true) or clears the bit of pixel x, y in locked 1bpp data; the leftmost pixel is
        /// the high bit of a byte.
        /// </summary>
        public static void SetIndexedPixel(int x, int y, BitmapData data, bool pixel)
        {
            int index = y * data.Stride + (x >> 3);
            byte b = Marshal.ReadByte(data.Scan0, index);
            byte mask = (byte)(0x80 >> (x & 7));
            b = pixel ? (byte)(b | mask) : (byte)(b & ~mask);
            Marshal.WriteByte(data.Scan0, index, b);
        }
    }
}
