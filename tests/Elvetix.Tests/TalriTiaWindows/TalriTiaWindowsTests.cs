using System.Drawing;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Messaging;
using TalriTia.Windows.Drawing;
using TalriTia.Windows.Runtime.Remoting.Services;
using Xunit;

namespace Elvetix.Tests.TalriTiaWindows
{
    public class TalriTiaWindowsTests
    {
        private class ChannelInfo : IChannelInfo
        {
            public object[] ChannelData { get; set; }
        }

        [Fact]
        public void TrackingHandlerPointsChannelUrisAtTheServerAddress()
        {
            var objRef = new ObjRef();
            objRef.ChannelInfo = new ChannelInfo { ChannelData = new object[] { new ChannelDataStore(new[] { "tcp://10.0.0.5:8085/svc" }) } };
            CallContext.SetData("X-ServerAddress", "tcp://public.example.org:9000");
            try
            {
                new SetServerUriTrackingHandler().MarshaledObject(null, objRef);
            }
            finally
            {
                CallContext.FreeNamedDataSlot("X-ServerAddress");
            }
            var store = (ChannelDataStore)objRef.ChannelInfo.ChannelData[0];
            Assert.Equal("tcp://public.example.org:8085/svc", store.ChannelUris[0]);
        }

        [Fact]
        public void RotateImageNoClipTurnsClockwiseOnAGrownCanvas()
        {
            using (var bmp = new Bitmap(100, 50))
            {
                using (Graphics g = Graphics.FromImage(bmp))
                    g.Clear(Color.White);
                bmp.SetPixel(0, 0, Color.Black);
                using (var rotated = (Bitmap)ImageHelper.RotateImageNoClip(bmp, 90))
                {
                    Assert.Equal(new Size(50, 100), rotated.Size);
                    // The top left corner ends up top right.
                    Assert.True(rotated.GetPixel(49, 0).GetBrightness() < 0.5f);
                    Assert.True(rotated.GetPixel(0, 0).GetBrightness() > 0.5f);
                }
                using (var rotated = ImageHelper.RotateImageNoClip(bmp, 45))
                    Assert.Equal(new Size(106, 106), rotated.Size);
            }
        }
    }
}
