using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using TalriTia.Camera.Win.Controls;
using Xunit;

namespace Elvetix.Tests.Camera
{
    public class WebcamControlTests
    {
        [Fact]
        public void TakePhotoRaisesPhotoCapturedWithTheFrameOnDisplay()
        {
            using (var form = new Form())
            {
                var cam = new WebcamControl();
                form.Controls.Add(cam);
                form.Show();
                // Index 0 is the single camera WebcamManager.Enumerate returns.
                Assert.True(cam.SetCameraByIndex(0));
                bool captured = false;
                cam.PhotoCaptured += (s, e) => captured = true;

                cam.StartPreview();
                // Lets 300 ms of messages run so frames are drawn before the photo is taken.
                Pump(() => false, 300);
                cam.TakePhoto();
                Pump(() => captured, 5000);

                Assert.True(captured);
                Assert.Equal(new Size(640, 480), cam.AcquiredPhoto.Size);
                // A corner and the centre differing shows the photo holds a drawn frame, not one
                // flat colour.
                Assert.NotEqual(cam.AcquiredPhoto.GetPixel(0, 0), cam.AcquiredPhoto.GetPixel(320, 240));
            }
        }

        [Fact]
        public void ClosingTheFormEndsARunningPreview()
        {
            // Created outside the using block so IsPreviewRunning can still be read after the form
            // is disposed.
            var cam = new WebcamControl();
            using (var form = new Form())
            {
                form.Controls.Add(cam);
                form.Show();
                Assert.True(cam.SetCameraByIndex(0));
                cam.StartPreview();
                Pump(() => false, 300);
            }

            Assert.False(cam.IsPreviewRunning);
        }

        static void Pump(Func<bool> done, int milliseconds)
        {
            var clock = Stopwatch.StartNew();
            while (!done() && clock.ElapsedMilliseconds < milliseconds)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
        }
    }
}
