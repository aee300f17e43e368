// Stand-in for iTextSharp's barcodes (iTextSharp.text.pdf.Barcode, Barcode128, BarcodePDF417), used by
// BarcodeInfo to preview Code 128 and PDF417. The served iTextSharp port draws with SkiaSharp, so
// here the symbols are encoded by ZXing.Net and drawn as iTextSharp's CreateDrawingImage does: one pixel
// per module, no quiet zone. Only the members the caller uses are here.
using System;
using System.Collections.Generic;
using System.Drawing;
using ZXing;
using ZXing.Common;
using ZXing.OneD;
using ZXing.PDF417;

namespace iTextSharp.text.pdf
{
    /// <summary>A linear barcode: bars BarHeight pixels tall, with its text below when ShowText is set.</summary>
    public abstract class Barcode
    {
        /// <summary>The data to encode.</summary>
        public string Code { get; set; } = "";

        /// <summary>Adds the check character where the symbology's is optional.</summary>
        public bool GenerateChecksum { get; set; }

        /// <summary>Whether the human-readable text is drawn under the bars.</summary>
        public bool ShowText { get; set; }

        /// <summary>Text shown instead of Code under the bars, when not empty.</summary>
        public string AltText { get; set; }

        /// <summary>Height of the bars in pixels.</summary>
        public float BarHeight { get; set; } = 24;

        /// <summary>Font of the human-readable text.</summary>
        public Font Font { get; set; }

        /// <summary>The modules of the symbol, true for a bar.</summary>
        protected abstract bool[] GetModules();

        public System.Drawing.Image CreateDrawingImage(Color foreground, Color background)
        {
            bool[] modules = GetModules();
            int barHeight = Math.Max(1, (int)BarHeight);
            string text = string.IsNullOrEmpty(AltText) ? Code : AltText;
            Font font = Font ?? SystemFonts.DefaultFont;
            bool drawText = ShowText && !string.IsNullOrEmpty(text);
            Size textSize = Size.Empty;
            if (drawText)
            {
                using (Bitmap probe = new Bitmap(1, 1))
                using (Graphics g = Graphics.FromImage(probe))
                    textSize = Size.Ceiling(g.MeasureString(text, font));
            }
            Bitmap bmp = new Bitmap(Math.Max(modules.Length, textSize.Width), barHeight + textSize.Height);
            using (Graphics g = Graphics.FromImage(bmp))
            using (Brush fore = new SolidBrush(foreground))
            {
                g.Clear(background);
                int left = (bmp.Width - modules.Length) / 2;
                for (int x = 0; x < modules.Length; x++)
                {
                    if (modules[x])
                        g.FillRectangle(fore, left + x, 0, 1, barHeight);
                }
                if (drawText)
                    g.DrawString(text, font, fore, (bmp.Width - textSize.Width) / 2f, barHeight);
            }
            return bmp;
        }
    }

    public class Barcode128 : Barcode
    {
        // Start B, check character 1 and stop: the symbol of an empty code.
        const string EmptySymbol = "11010010000" + "11001101100" + "1100011101011";

        protected override bool[] GetModules()
        {
            if (string.IsNullOrEmpty(Code))
                return Array.ConvertAll(EmptySymbol.ToCharArray(), c => c == '1');
            return new Code128Writer().encode(Code);
        }
    }

    /// <summary>A PDF417 symbol; each module is one pixel wide and three tall, as iTextSharp draws it.</summary>
    public class BarcodePDF417
    {
        string _text = "";

        public void SetText(string text)
        {
            _text = text ?? "";
        }

        public System.Drawing.Image CreateDrawingImage(Color foreground, Color background)
        {
            var hints = new Dictionary<EncodeHintType, object>
            {
                { EncodeHintType.MARGIN, 0 },
                { EncodeHintType.PDF417_ASPECT_RATIO, 3 },
            };
            BitMatrix matrix = new PDF417Writer().encode(_text, BarcodeFormat.PDF_417, 0, 0, hints);
            Bitmap bmp = new Bitmap(matrix.Width, matrix.Height);
            using (Graphics g = Graphics.FromImage(bmp))
                g.Clear(background);
            for (int y = 0; y < matrix.Height; y++)
            {
                for (int x = 0; x < matrix.Width; x++)
                {
                    if (matrix[x, y])
                        bmp.SetPixel(x, y, foreground);
                }
            }
            return bmp;
        }
    }
}
