// Stand-in for BarcodeNETWorkShop's BarcodeNETWindows (the barcode image maker ElriNor.Core's GlobalLibrary uses).
// Only the members GlobalLibrary calls. The licence fields are kept as given; the barcode is drawn with ZXing.Net
// as Code 128 whatever BarcodeType says, and the file bytes are PNG whatever format is asked for.
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using ZXing;
using ZXing.Common;

namespace BarcodeNETWorkShop.Core
{
    public enum BARCODE_TYPE { }

    public enum FILE_FORMAT { }
}

namespace BarcodeNETWorkShop
{
    public class BarcodeNETWindows
    {
        public string BARCODENET_LICENSE_CODE { get; set; }
        public string BARCODENET_LICENSE_TITLE { get; set; }
        public Core.BARCODE_TYPE BarcodeType { get; set; }
        public string BarcodeText { get; set; }
        public bool ShowBarcodeText { get; set; }

        public Bitmap GetBarcodeBitmap()
        {
            var writer = new BarcodeWriter
            {
                Format = BarcodeFormat.CODE_128,
                Options = new EncodingOptions { Height = 80, Width = 300, Margin = 10, PureBarcode = !ShowBarcodeText }
            };
            return writer.Write(BarcodeText);
        }

        public byte[] GetBarcodeBitmap(Core.FILE_FORMAT format)
        {
            using (Bitmap bmp = GetBarcodeBitmap())
            using (var ms = new MemoryStream())
            {
                bmp.Save(ms, ImageFormat.Png);
                return ms.ToArray();
            }
        }
    }
}
