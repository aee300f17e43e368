// Stand-in for the webcam library's SynchronizedPictureBox, the preview box of WebcamControl: it
// shows DisplayBitmap, which the camera's capture thread draws into under a lock, and can show the frame
// rate. Only the members the caller uses are here.
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace TalriTia.Camera.Win
{
    public class SynchronizedPictureBox : Control
    {
        readonly object _sync = new object();
        readonly Stopwatch _fpsClock = Stopwatch.StartNew();
        Bitmap _displayBitmap;
        int _framesCounted;
        double _fps;

        public SynchronizedPictureBox()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
        }

        /// <summary>The bitmap shown; the camera draws its frames into it.</summary>
        public Bitmap DisplayBitmap
        {
            get { lock (_sync) return _displayBitmap; }
            set
            {
                lock (_sync) _displayBitmap = value;
                Invalidate();
            }
        }

        /// <summary>Whether the frames per second are drawn over the picture.</summary>
        public bool ShowFPS { get; set; }

        /// <summary>Called by the camera's capture thread: draws one frame into DisplayBitmap and repaints.</summary>
        internal void DrawFrame(Action<Graphics, Size> draw)
        {
            lock (_sync)
            {
                if (_displayBitmap == null)
                    return;
                using (Graphics g = Graphics.FromImage(_displayBitmap))
                    draw(g, _displayBitmap.Size);
                _framesCounted++;
                if (_fpsClock.ElapsedMilliseconds >= 1000)
                {
                    _fps = _framesCounted * 1000.0 / _fpsClock.ElapsedMilliseconds;
                    _framesCounted = 0;
                    _fpsClock.Restart();
                }
            }
            if (IsHandleCreated)
                BeginInvoke(new Action(Invalidate));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(BackColor);
            lock (_sync)
            {
                if (_displayBitmap != null)
                {
                    // Scaled to fit, keeping the aspect ratio.
                    float scale = Math.Min((float)ClientSize.Width / _displayBitmap.Width, (float)ClientSize.Height / _displayBitmap.Height);
                    SizeF s = new SizeF(_displayBitmap.Width * scale, _displayBitmap.Height * scale);
                    e.Graphics.DrawImage(_displayBitmap, (ClientSize.Width - s.Width) / 2, (ClientSize.Height - s.Height) / 2, s.Width, s.Height);
                }
                if (ShowFPS)
                    e.Graphics.DrawString(_fps.ToString("0.0") + " fps", Font, Brushes.Yellow, 2, 2);
            }
            base.OnPaint(e);
        }
    }
}
