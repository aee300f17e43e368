// Stand-in for the webcam library's WebcamConfiguration (a capture format: frame size and bits per
// pixel), used by WebcamControl. Only the members the caller uses are here.
using System.Drawing;
using System.Drawing.Imaging;

namespace TalriTia.Camera
{
    public struct WebcamConfiguration
    {
        public static readonly WebcamConfiguration Empty = new WebcamConfiguration();

        public WebcamConfiguration(Size size, short bpp)
        {
            Size = size;
            BPP = bpp;
        }

        public Size Size { get; }

        public short BPP { get; }

        /// <summary>The bitmap format of a frame in this configuration.</summary>
        public PixelFormat PixelFormat
        {
            get { return BPP == 32 ? PixelFormat.Format32bppRgb : PixelFormat.Format24bppRgb; }
        }

        public static bool operator ==(WebcamConfiguration a, WebcamConfiguration b)
        {
            return a.Size == b.Size && a.BPP == b.BPP;
        }

        public static bool operator !=(WebcamConfiguration a, WebcamConfiguration b)
        {
            return !(a == b);
        }

        public override bool Equals(object obj)
        {
            return obj is WebcamConfiguration && this == (WebcamConfiguration)obj;
        }

        public override int GetHashCode()
        {
            return Size.GetHashCode() ^ BPP;
        }
    }
}
