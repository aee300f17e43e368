// Stand-in for the DirectShow webcam library used by WebcamControl (Webcam, WebcamDirectShow,
// WebcamManager, TakePictureWithPreview). A webcam is a device these machines lack: the manager finds
// one camera whose frames are generated images (a moving band and the time of the frame), so the
// control's preview and take-photo work. Only the members the caller uses are here.
using System;
using System.Drawing;
using System.Threading;
using TalriTia.Camera.Win;

namespace TalriTia.Camera
{
    /// <summary>Captures frames into the box until <see cref="WebcamDirectShow.TakePictureEnd()"/> is called.</summary>
    public delegate void TakePictureWithPreview(SynchronizedPictureBox box);

    public abstract class Webcam
    {
        protected Webcam(int index, string name)
        {
            Index = index;
            Name = name;
        }

        public int Index { get; }

        public string Name { get; }

        /// <summary>The capture formats the camera offers.</summary>
        public abstract WebcamConfiguration[] QueryFormats();
    }

    public static class WebcamManager
    {
        /// <summary>The cameras attached: here the one generated camera.</summary>
        public static Webcam[] Enumerate()
        {
            return new Webcam[] { new WebcamDirectShow(0, "Stand-in Camera") };
        }
    }

    public class WebcamDirectShow : Webcam
    {
        const int FrameInterval = 66; // about 15 frames a second

        readonly object _sync = new object();
        WebcamConfiguration _config = WebcamConfiguration.Empty;
        bool _endRequested, _capturing;
        Action _endCallback;
        int _frame;

        public WebcamDirectShow(int index, string name)
            : base(index, name)
        {
        }

        /// <summary>A per-pixel lens correction map; the generated frames need none, so it is only kept.</summary>
        public Point[,] DisplacementMap { get; set; }

        public override WebcamConfiguration[] QueryFormats()
        {
            return new[]
            {
                new WebcamConfiguration(new Size(320, 240), 24),
                new WebcamConfiguration(new Size(640, 480), 24),
                new WebcamConfiguration(new Size(640, 480), 32),
                new WebcamConfiguration(new Size(1280, 720), 32),
            };
        }

        /// <summary>Selects the capture format.</summary>
        public void Config(WebcamConfiguration config)
        {
            if (Array.IndexOf(QueryFormats(), config) < 0)
                throw new ArgumentException("The camera does not offer this configuration.", "config");
            _config = config;
        }

        /// <summary>
        /// Draws frames into the box's bitmap until TakePictureEnd is called (at least one frame),
        /// then runs the callback given to TakePictureEnd, if any.
        /// </summary>
        public void TakePicture(SynchronizedPictureBox box)
        {
            if (_config == WebcamConfiguration.Empty)
                throw new InvalidOperationException("The camera is not configured.");
            Action callback;
            lock (_sync) _capturing = true;
            do
            {
                box.DrawFrame(DrawFrame);
                Thread.Sleep(FrameInterval);
                lock (_sync)
                {
                    if (!_endRequested)
                        continue;
                    callback = _endCallback;
                    _endRequested = false;
                    _endCallback = null;
                    _capturing = false;
                }
                break;
            } while (true);
            callback?.Invoke();
        }

        /// <summary>Ends a running TakePicture.</summary>
        public void TakePictureEnd()
        {
            TakePictureEnd(null);
        }

        /// <summary>Ends a running TakePicture; the callback runs on the capture thread after its last frame
        /// (at once when no capture runs, so no stale request ends the next one).</summary>
        public void TakePictureEnd(Action callback)
        {
            lock (_sync)
            {
                if (_capturing)
                {
                    _endRequested = true;
                    _endCallback = callback;
                    return;
                }
            }
            callback?.Invoke();
        }

        void DrawFrame(Graphics g, Size size)
        {
            _frame++;
            Rectangle all = new Rectangle(Point.Empty, size);
            g.Clear(Color.FromArgb(40, 60, 90));
            int band = size.Width / 8;
            int x = (_frame * 8) % (size.Width + band) - band;
            using (Brush b = new SolidBrush(Color.FromArgb(90, 130, 180)))
                g.FillRectangle(b, x, 0, band, size.Height);
            using (Font font = new Font(FontFamily.GenericSansSerif, Math.Max(8, size.Height / 12f)))
            using (StringFormat sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            {
                g.DrawString(Name + "\n" + DateTime.Now.ToString("HH:mm:ss.ff") + "\nframe " + _frame, font, Brushes.White, all, sf);
            }
        }
    }
}
