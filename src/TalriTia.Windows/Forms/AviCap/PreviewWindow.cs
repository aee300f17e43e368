using System;
using System.Drawing;
using System.Windows.Forms;
using TalriTia.Windows.Win32Api;

namespace TalriTia.Windows.Forms.AviCap
{
    /// <summary>
    /// Shows the live picture of a capture device over a host control and grabs stills from it.
    /// </summary>
    public class PreviewWindow : Control
    {
        private const int WS_CHILD = 0x40000000;
        private const int WS_VISIBLE = 0x10000000;
        // A disabled capture window passes mouse clicks on to this control.
        private const int WS_DISABLED = 0x08000000;
        private const int PREVIEW_RATE_MS = 66;

        private IntPtr _hCapWnd = IntPtr.Zero;

        public PreviewWindow(Control host, CaptureDevice device)
        {
            CaptureDevice = device;
            Dock = DockStyle.Fill;
            host.Controls.Add(this);
        }

        public CaptureDevice CaptureDevice { get; private set; }

        /// <summary>
        /// Connects the driver and starts the preview; nothing happens while it runs.
        /// </summary>
        public void Start()
        {
            if (_hCapWnd != IntPtr.Zero)
                return;
            _hCapWnd = AviCapNativeMethods.capCreateCaptureWindow(CaptureDevice.Name, WS_CHILD | WS_VISIBLE | WS_DISABLED, 0, 0, Width, Height, Handle, 0);
            if (Send(WM_CAP.WM_CAP_DRIVER_CONNECT, CaptureDevice.Id) == IntPtr.Zero)
            {
                AviCapNativeMethods.DestroyWindow(_hCapWnd);
                _hCapWnd = IntPtr.Zero;
                throw new InvalidOperationException("Could not connect to capture device " + CaptureDevice.Name);
            }
            Send(WM_CAP.WM_CAP_SET_SCALE, 1);
            Send(WM_CAP.WM_CAP_SET_PREVIEWRATE, PREVIEW_RATE_MS);
            Send(WM_CAP.WM_CAP_SET_PREVIEW, 1);
        }

        public void Stop()
        {
            if (_hCapWnd == IntPtr.Zero)
                return;
            Send(WM_CAP.WM_CAP_DRIVER_DISCONNECT, CaptureDevice.Id);
            AviCapNativeMethods.DestroyWindow(_hCapWnd);
            _hCapWnd = IntPtr.Zero;
        }

        /// <summary>
        /// Grabs the current frame through the clipboard.
        /// </summary>
        public Image AcquireImage()
        {
            Send(WM_CAP.WM_CAP_GRAB_FRAME, 0);
            Send(WM_CAP.WM_CAP_EDIT_COPY, 0);
            return Clipboard.GetImage();
        }

        private IntPtr Send(WM_CAP msg, int wParam)
        {
            return AviCapNativeMethods.SendMessage(_hCapWnd, (int)msg, new IntPtr(wParam), IntPtr.Zero);
        }

        protected override void Dispose(bool disposing)
        {
            Stop();
            base.Dispose(disposing);
        }
    }
}
