// Stand-in for the GIIEPad ActiveX control's interop wrapper (AxGIIEPADLib.AxGIIEPad), through which
// EPadInkSigCapControl reads an ePad-Ink signature pad. There is no COM and no pad here: the
// control offers one provider ("ePad-Ink") with one device. The pad is a device of its own: while a
// connection is open, a small "ePad" window is its writing surface (the control on the form is too small
// to write on, but strokes over it count too). Mouse strokes raise PadData with the pen position in
// the device's data range, fTouch true while the button is down and false when the pen is lifted.
// Only the members the caller uses are here.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxGIIEPADLib
{
    public delegate void _DGIIEPadEvents_PadDataEventHandler(object sender, _DGIIEPadEvents_PadDataEvent e);

    /// <summary>One pen report of the pad.</summary>
    public class _DGIIEPadEvents_PadDataEvent
    {
        public int abs_x;
        public int abs_y;
        public bool fTouch;

        public _DGIIEPadEvents_PadDataEvent(int abs_x, int abs_y, bool fTouch)
        {
            this.abs_x = abs_x;
            this.abs_y = abs_y;
            this.fTouch = fTouch;
        }
    }

    public class AxGIIEPad : Control, ISupportInitialize
    {
        const string ProviderClassID = "GIIEPad.ePadInk";
        const string ProviderDescription = "ePad-Ink signature pad (stand-in)";
        // The pad's data range and its writing area in inches.
        const int MinX = 0, MaxX = 4000, MinY = 0, MaxY = 2000;
        const double PhysicalX = 4.0, PhysicalY = 2.0;

        bool _providerOpen;
        bool _connectionOpen;
        bool _penDown;
        Form _padWindow;

        public event _DGIIEPadEvents_PadDataEventHandler PadData;

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        public short GetNumProviders()
        {
            return 1;
        }

        public string GetProviderClassID(short index)
        {
            if (index != 0)
                throw new ArgumentOutOfRangeException("index");
            return ProviderClassID;
        }

        public string GetProviderDescription(ref string classID)
        {
            return classID != null && classID.StartsWith(ProviderClassID, StringComparison.OrdinalIgnoreCase) ? ProviderDescription : "";
        }

        /// <summary>Opens the provider whose class ID the text begins with.</summary>
        public bool OpenProvider(ref string provider)
        {
            _providerOpen = provider != null && provider.StartsWith(ProviderClassID, StringComparison.OrdinalIgnoreCase);
            return _providerOpen;
        }

        public void CloseProvider()
        {
            CloseConnection();
            _providerOpen = false;
        }

        public short GetNumDevices()
        {
            return (short)(_providerOpen ? 1 : 0);
        }

        public bool OpenConnection(short device)
        {
            _connectionOpen = _providerOpen && device == 0;
            if (_connectionOpen && _padWindow == null)
            {
                _padWindow = new Form { Text = "ePad (stand-in)", ClientSize = new System.Drawing.Size(400, 200), FormBorderStyle = FormBorderStyle.FixedToolWindow,
                    ShowInTaskbar = false, TopMost = true, StartPosition = FormStartPosition.CenterScreen, ControlBox = false };
                _padWindow.MouseDown += (s, e) => PenDown(_padWindow, e);
                _padWindow.MouseMove += (s, e) => PenMove(_padWindow, e);
                _padWindow.MouseUp += (s, e) => PenUp(_padWindow, e);
                _padWindow.Show();
            }
            return _connectionOpen;
        }

        public void CloseConnection()
        {
            _connectionOpen = false;
            _penDown = false;
            if (_padWindow != null)
            {
                _padWindow.Dispose();
                _padWindow = null;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                CloseConnection();
            base.Dispose(disposing);
        }

        public int ConnGetDataRangeMinX() { return _connectionOpen ? MinX : 0; }
        public int ConnGetDataRangeMaxX() { return _connectionOpen ? MaxX : 0; }
        public int ConnGetDataRangeMinY() { return _connectionOpen ? MinY : 0; }
        public int ConnGetDataRangeMaxY() { return _connectionOpen ? MaxY : 0; }
        public double ConnGetPhysicalX() { return _connectionOpen ? PhysicalX : 0; }
        public double ConnGetPhysicalY() { return _connectionOpen ? PhysicalY : 0; }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            PenDown(this, e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            PenMove(this, e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            PenUp(this, e);
        }

        void PenDown(Control surface, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                _penDown = true;
                Report(surface, e, true);
            }
        }

        void PenMove(Control surface, MouseEventArgs e)
        {
            if (_penDown)
                Report(surface, e, true);
        }

        void PenUp(Control surface, MouseEventArgs e)
        {
            if (_penDown)
            {
                _penDown = false;
                Report(surface, e, false);
            }
        }

        /// <summary>Maps the mouse position on the writing surface onto the data range and raises PadData.</summary>
        void Report(Control surface, MouseEventArgs e, bool touch)
        {
            var size = surface.ClientSize;
            if (!_connectionOpen || size.Width <= 0 || size.Height <= 0)
                return;
            int x = Math.Max(0, Math.Min(size.Width, e.X));
            int y = Math.Max(0, Math.Min(size.Height, e.Y));
            PadData?.Invoke(this, new _DGIIEPadEvents_PadDataEvent(
                MinX + x * (MaxX - MinX) / size.Width,
                MinY + y * (MaxY - MinY) / size.Height,
                touch));
        }
    }
}
