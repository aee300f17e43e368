/*
 * Tests three Windows helpers: a remoting tracking handler that rewrites channel URIs in a
 * marshaled object reference using a server address from the call context, rotation of a bitmap
 * onto a canvas grown to fit, and capture of a control's image including nested children. The
 * remoting test builds its own ObjRef with a stub channel info and frees the call context slot
 * afterwards.
 */
using System.Drawing;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Messaging;
using System.Windows.Forms;
using TalriTia.Windows.Drawing;
using TalriTia.Windows.Runtime.Remoting.Services;
using Xunit;

namespace Elvetix.Tests.TalriTiaWindows
{
    public class TalriTiaWindowsTests
    {
        /// <summary>
        /// A minimal IChannelInfo, so the ObjRef can carry a hand-built channel data array.
        /// </summary>
        private class ChannelInfo : IChannelInfo
        {
            public object[] ChannelData { get; set; }
        }

        [Fact]
        public void TrackingHandlerPointsChannelUrisAtTheServerAddress()
        {
            var objRef = new ObjRef();
            objRef.ChannelInfo = new ChannelInfo { ChannelData = new object[] { new ChannelDataStore(new[] { "tcp://10.0.0.5:8085/svc" }) } };
            // The handler reads this slot; the expected URI takes its host from here but keeps the
            // channel's own port 8085 and path, so 9000 goes unused.
            CallContext.SetData("X-ServerAddress", "tcp://public.example.org:9000");
            try
            {
                new SetServerUriTrackingHandler().MarshaledObject(null, objRef);
            }
            finally
            {
                // The slot is freed in finally so the address does not linger in this thread's
                // call context for later tests.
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
                    // A 90-degree turn swaps width and height: 100x50 becomes 50x100.
                    Assert.Equal(new Size(50, 100), rotated.Size);
                    // The top left corner ends up top right.
                    Assert.True(rotated.GetPixel(49, 0).GetBrightness() < 0.5f);
                    // The new top left comes from the original's bottom left, which stayed white.
                    Assert.True(rotated.GetPixel(0, 0).GetBrightness() > 0.5f);
                }
                // At 45 degrees each side of the bounding box is (100 + 50) × cos 45° ≈ 106.07,
                // truncated to 106.
                using (var rotated = ImageHelper.RotateImageNoClip(bmp, 45))
                    Assert.Equal(new Size(106, 106), rotated.Size);
            }
        }

        [Fact]
        public void CaptureWindowImageDrawsTheChildControls()
        {
            // As the layout preview captures the main panel: a shown panel and a child inside a child.
            using (var form = new Form())
            {
                var panel = new Panel { Size = new Size(200, 100), BackColor = Color.White };
                var inner = new Panel { Location = new Point(50, 20), Size = new Size(100, 60), BackColor = Color.Blue };
                inner.Controls.Add(new Panel { Location = new Point(10, 10), Size = new Size(20, 20), BackColor = Color.Red });
                panel.Controls.Add(inner);
                form.Controls.Add(panel);
                // The form is shown before capturing so the panels are created and laid out.
                form.Show();
                using (var image = (Bitmap)DrawingUtils.CaptureWindowImage(panel))
                {
                    // Coordinates are relative to the outer panel, and (10,10) lies outside the
                    // inner panel, which spans (50,20) to (150,80).
                    Assert.Equal(Color.White.ToArgb(), image.GetPixel(10, 10).ToArgb());
                    // (120,60) is inside the inner panel but right of the red child.
                    Assert.Equal(Color.Blue.ToArgb(), image.GetPixel(120, 60).ToArgb());
                    // The red child spans (60,30) to (80,50) on the capture, so a red (65,35)
                    // proves a grandchild control is drawn too.
                    Assert.Equal(Color.Red.ToArgb(), image.GetPixel(65, 35).ToArgb());
                }
            }
        }
    }
}
