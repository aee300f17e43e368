// Stand-in for Topaz Systems' SigPlusNET control (namespace Topaz), the signature pad used by ElriNor.UI's
// TopazSignatureCapPadControl. A pad is a device these machines lack: here the control itself is the
// pad. While the tablet is on (state 1) and the control is enabled, mouse strokes over it are taken
// as pen strokes, drawn on the control and counted as tablet points; GetSigImage renders them at the
// image size and pen width set. The serial settings of a real tablet are kept; only the tablet bounds
// are read back.
// Only the members the caller uses are here.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Topaz
{
    /// <summary>Capture modes of a pad with an LCD.</summary>
    public enum LCDCaptureModes
    {
        CaptureOff = 0,
        CaptureClear = 1,
        CaptureInk = 2,
    }

    public class SigPlusNET : Control
    {
        readonly List<List<Point>> _strokes = new List<List<Point>>();
        readonly bool _showInk;
        List<Point> _stroke;
        int _tabletState;
        int _xStart, _yStart, _xStop, _yStop, _logicalXSize, _logicalYSize;
        int _filterPoints, _timingAdvance, _baudRate, _resolution, _tabletType;
        int _lcdCaptureMode;
        Size _imageSize;
        int _imagePenWidth = 1;
        int _imageFileFormat;

        /// <param name="showInk">Whether strokes are drawn on the control as they are taken.</param>
        public SigPlusNET(bool showInk)
        {
            _showInk = showInk;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
        }

        /// <summary>1 turns the tablet on (strokes are taken), 0 off.</summary>
        public void SetTabletState(int state)
        {
            _tabletState = state;
            if (state == 0)
                _stroke = null;
        }

        public int GetTabletState()
        {
            return _tabletState;
        }

        /// <summary>Sets an LCD window; this pad has no LCD, so nothing is shown.</summary>
        public void SetSigWindow(int coords, int xPos, int yPos, int xSize, int ySize)
        {
        }

        /// <summary>Clears an LCD window; this pad has no LCD.</summary>
        public void ClearSigWindow(int inside)
        {
        }

        public void SetTabletXStart(int value) { _xStart = value; }
        public void SetTabletYStart(int value) { _yStart = value; }
        public void SetTabletXStop(int value) { _xStop = value; }
        public void SetTabletYStop(int value) { _yStop = value; }
        public int GetTabletXStart() { return _xStart; }
        public int GetTabletYStart() { return _yStart; }
        public int GetTabletXStop() { return _xStop; }
        public int GetTabletYStop() { return _yStop; }
        public void SetTabletLogicalXSize(int value) { _logicalXSize = value; }
        public void SetTabletLogicalYSize(int value) { _logicalYSize = value; }
        public void SetTabletFilterPoints(int value) { _filterPoints = value; }
        public void SetTabletTimingAdvance(int value) { _timingAdvance = value; }
        public void SetTabletBaudRate(int value) { _baudRate = value; }
        public void SetTabletResolution(int value) { _resolution = value; }
        public void SetTabletType(int value) { _tabletType = value; }
        public void SetLCDCaptureMode(int mode) { _lcdCaptureMode = mode; }
        public void SetLCDCaptureModeNew(LCDCaptureModes mode) { _lcdCaptureMode = (int)mode; }

        /// <summary>Removes the signature taken so far.</summary>
        public void ClearTablet()
        {
            _strokes.Clear();
            _stroke = null;
            Invalidate();
        }

        /// <summary>The number of pen points taken since the last clear.</summary>
        public int NumberOfTabletPoints()
        {
            int count = 0;
            foreach (List<Point> stroke in _strokes)
                count += stroke.Count;
            return count;
        }

        public void SetImageXSize(int value) { _imageSize.Width = value; }
        public void SetImageYSize(int value) { _imageSize.Height = value; }
        public void SetImagePenWidth(int value) { _imagePenWidth = value; }

        /// <summary>The format of signature image files (0 is BMP); GetSigImage returns a bitmap in any case.</summary>
        public void SetImageFileFormat(int value) { _imageFileFormat = value; }

        /// <summary>The signature drawn black on white at the image size (the control's size if unset).</summary>
        public Image GetSigImage()
        {
            Size size = new Size(_imageSize.Width > 0 ? _imageSize.Width : ClientSize.Width, _imageSize.Height > 0 ? _imageSize.Height : ClientSize.Height);
            Bitmap bmp = new Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height));
            using (Graphics g = Graphics.FromImage(bmp))
            using (Pen pen = new Pen(Color.Black, _imagePenWidth) { StartCap = LineCap.Round, EndCap = LineCap.Round, LineJoin = LineJoin.Round })
            {
                g.Clear(Color.White);
                g.SmoothingMode = SmoothingMode.AntiAlias;
                if (ClientSize.Width > 0 && ClientSize.Height > 0)
                    g.ScaleTransform((float)bmp.Width / ClientSize.Width, (float)bmp.Height / ClientSize.Height);
                DrawStrokes(g, pen);
            }
            return bmp;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (_tabletState == 1 && Enabled && e.Button == MouseButtons.Left)
            {
                _stroke = new List<Point> { e.Location };
                _strokes.Add(_stroke);
                Invalidate();
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (_stroke != null && _tabletState == 1)
            {
                _stroke.Add(e.Location);
                Invalidate();
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _stroke = null;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(BackColor);
            if (_showInk)
            {
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
                using (Pen pen = new Pen(ForeColor, 2) { StartCap = LineCap.Round, EndCap = LineCap.Round, LineJoin = LineJoin.Round })
                    DrawStrokes(e.Graphics, pen);
            }
            base.OnPaint(e);
        }

        void DrawStrokes(Graphics g, Pen pen)
        {
            foreach (List<Point> stroke in _strokes)
            {
                if (stroke.Count == 1)
                    g.DrawLine(pen, stroke[0], new Point(stroke[0].X + 1, stroke[0].Y));
                else
                    g.DrawLines(pen, stroke.ToArray());
            }
        }
    }
}
