/*
 * A drawing surface records mouse strokes as a signature while AcquireSigEnabled is set. A press
 * starts a new stroke list, and each move inside the client area draws a segment onto an
 * off-screen bitmap and appends a point. A release ends the stroke, and Paint only copies that
 * bitmap to the screen. Resize and Clear rebuild the bitmap with the background, a faded logo, a
 * signature line and an "X" marker. CreateBitmap replays the recorded strokes on a plain
 * background, while CreateOriginalBitmap copies the on-screen buffer with its decorations.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.Controls
{
	public class TouchSignatureControl : UserControl
	{
		/// <summary>
		/// One inner list per stroke, in drawing order; NumberOfStrokes counts these lists.
		/// </summary>
		private LinkedList<LinkedList<Point>> _lsTouchPoints;
		/// <summary>
		/// The stroke being drawn; the same list is the last entry of _lsTouchPoints, so points
		/// appended here extend the stored stroke.
		/// </summary>
		private LinkedList<Point> _currentTouchPoints;

		Point _previousPoint = Point.Empty;
		Point _currentPoint = Point.Empty;

		/// <summary>
		/// Set by MouseDown and cleared by MouseUp; MouseMove draws only while it is set.
		/// </summary>
		bool _bMouseDown;

		/// <summary>
		/// Draws onto screenBitmap and is replaced each time CreateNewScreenBuffer runs.
		/// </summary>
		Graphics _gx;
		private Bitmap screenBitmap;
		private Color _penColor;
		private Pen _pen;
		private float _penWidth;

		/// <summary>
		/// Counts the press point of each stroke plus every accepted move; Clear resets it and
		/// HasSignature tests it.
		/// </summary>
		int _numPoints;

		private IContainer components;

		public event EventHandler SigCaptureStarted;

		protected virtual void OnSigCaptureStarted()
		{
			if (this.SigCaptureStarted != null)
				SigCaptureStarted(this, EventArgs.Empty);
		}

		public event EventHandler AfterFirstStrokeCompleted;

		protected virtual void OnFirstStrokeCompleted()
		{
			if (this.AfterFirstStrokeCompleted != null)
				AfterFirstStrokeCompleted(this, EventArgs.Empty);
		}

		public TouchSignatureControl()
		{
			InitializeComponent();
			// The pen color is read from ForeColor once here; a later ForeColor change has no
			// effect unless PenColor is set.
			_penColor = this.ForeColor;
			_penWidth = 2;
			RefreshSigPen();
			_lsTouchPoints = new LinkedList<LinkedList<Point>>();
		}

		public bool AcquireSigEnabled { get; set; }

		public int NumberOfStrokes
		{
			get
			{
				return _lsTouchPoints.Count;
			}
		}

		public int NumberOfPoints
		{
			get
			{
				return _numPoints;
			}
		}

		public bool HasSignature
		{
			get { return _numPoints > 0; }
		}

		public void Clear()
		{
			_lsTouchPoints.Clear();
			_numPoints = 0;
			CreateNewScreenBuffer();
			this.Invalidate();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Color PenColor
		{
			get { return _penColor; }
			set
			{
				_penColor = value;
				RefreshSigPen();
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public float PenWidth
		{
			get { return _penWidth; }
			set
			{
				_penWidth = value;
				RefreshSigPen();
			}
		}

		/// <summary>
		/// Each PenColor or PenWidth change replaces the pen used for later segments and for
		/// CreateBitmap replays.
		/// </summary>
		private void RefreshSigPen()
		{
			if (_pen != null)
			{
				_pen.Dispose();
				_pen = null;
			}
			_pen = new Pen(new SolidBrush(PenColor), PenWidth);
		}

		protected override void OnResize(System.EventArgs e)
		{
			base.OnResize(e);
			if (screenBitmap != null)
			{
				screenBitmap.Dispose();
				screenBitmap = null;
			}
			CreateNewScreenBuffer();
		}

		private void CreateNewScreenBuffer()
		{
			int height = this.ClientRectangle.Height;
			int width = this.ClientRectangle.Width;
			// Math.Max keeps the bitmap at least 1x1, because Bitmap rejects a zero width or
			// height, for example when the control is collapsed.
			screenBitmap = new Bitmap(Math.Max(1, width), Math.Max(1, height));
			_gx = Graphics.FromImage(screenBitmap);
			using (SolidBrush backBrush = new SolidBrush(this.BackColor))
				_gx.FillRectangle(backBrush, 0, 0, width, height);

            var logoOversizePercent = 0.4;

            // Shift the logo by 25%.
            var shiftLogoByPercent = 0.25;

			var logo = SharedResourceHelper.GarteTec_Logo_450x450;
            // With a 180-pixel-high control, logoHeight is (int)(1.4*180) = 252 and the top edge
            // below lands at -36, half of the 72-pixel overflow.
            var logoHeight = (int)((1.0 + logoOversizePercent) * height);
            var logoWidth = (int)(Math.Round((double)(logo.Width / logo.Height) * logoHeight));
			var colorMatrix = new System.Drawing.Imaging.ColorMatrix();
			var imageAttr = new System.Drawing.Imaging.ImageAttributes();
            
			// Matrix33 scales alpha, so the logo is drawn at 5% opacity as a watermark.
			colorMatrix.Matrix33 = 0.050f;
			imageAttr.SetColorMatrix(colorMatrix);
            _gx.DrawImage(logo,
	            new Rectangle((int)(width * (1.0 + (shiftLogoByPercent / 2.0))) - logoWidth,
		            (int)(-height * (logoOversizePercent / 2.0)),
		            logoHeight,
		            logoWidth),
	            0,
	            0,
	            logo.Width,
	            logo.Height,
	            GraphicsUnit.Pixel,
	            imageAttr);

			// For a 360x180 control the line starts at x 54, sits at y 162, spans 270 pixels and
			// is ceil(1.8) = 2 pixels thick.
			int lineLeft = (int)((double)width * 0.15);
			int lineTop = (int)((double)height * 0.90);
			int lineWidth = (int)((double)width * 0.75);
			int lineHeight = (int)Math.Ceiling((double)height * .01);
			using (SolidBrush b = new SolidBrush(Color.Black))
			{
				_gx.SmoothingMode = SmoothingMode.None;
				_gx.FillRectangle(b, lineLeft, lineTop, lineWidth, lineHeight);
			}
			// Antialiasing stays on after this method, so stroke segments drawn later through _gx
			// are smoothed too.
			_gx.SmoothingMode = SmoothingMode.AntiAlias;
			int xSize = 16;
			using (SolidBrush blackBrush = new SolidBrush(Color.Black))
			{
				using (Font xFont = new Font(Font.FontFamily, xSize, FontStyle.Bold, GraphicsUnit.Point))
				{
					SizeF xSz = _gx.MeasureString("X", xFont);
					// Places the X left of the line by a gap of 1% of the height plus its own
					// width, with its bottom on the line's bottom edge.
					lineLeft = lineLeft - (int)Math.Ceiling(this.ClientRectangle.Height * .01) - (int)xSz.Width;
					lineTop = lineTop + lineHeight - (int)xSz.Height;
					_gx.DrawString("X", xFont, blackBrush, lineLeft, lineTop);
				}
			}
		}

		private void TouchSignatureControl_Paint(object sender, PaintEventArgs e)
		{
			e.Graphics.DrawImage(screenBitmap, 0, 0);
		}

		/// <summary>
		/// For (10,5) and (4,9) it returns x 4, y 5, width 6, height 4, whichever corner comes
		/// first.
		/// </summary>
		private static Rectangle CreateRectangle(Point p1, Point p2)
		{
			int x = Math.Min(p1.X, p2.X);
			int y = Math.Min(p1.Y, p2.Y);
			int w = Math.Abs(p1.X - p2.X);
			int h = Math.Abs(p1.Y - p2.Y);
			return new Rectangle(x, y, w, h);
		}

		private void TouchSignatureControl_MouseMove(object sender, MouseEventArgs e)
		{
			if (!AcquireSigEnabled)
				return;

			if (!_bMouseDown)
				return;
			// Moves outside the client area are dropped without updating _previousPoint, so the
			// next inside point connects to the last inside one.
			if ((this.ClientRectangle.Contains(e.X, e.Y)))
			{
				_numPoints++;
				_gx.DrawLine(_pen, _previousPoint.X, _previousPoint.Y, e.X, e.Y);
				// Repaints only the segment's bounding box, widened by one pixel horizontally and
				// by the pen width vertically.
				this.Invalidate(new Rectangle(Math.Min(e.X, _previousPoint.X), Math.Min(e.Y, _previousPoint.Y),
					Math.Abs(_previousPoint.X - e.X) + 1, Math.Abs(_previousPoint.Y - e.Y) + (int)PenWidth));

				_currentPoint = e.Location;
				_previousPoint = _currentPoint;

				_currentTouchPoints.AddLast(_currentPoint);
			}
		}

		private void TouchSignatureControl_MouseDown(object sender, MouseEventArgs e)
		{
			if (!AcquireSigEnabled)
				return;

			OnSigCaptureStarted();
			_bMouseDown = true;
			// The press point counts, so a click without movement still makes HasSignature true.
			_currentTouchPoints = new LinkedList<System.Drawing.Point>();
			_previousPoint = e.Location;
			_currentPoint = e.Location;
			_currentTouchPoints.AddLast(_previousPoint);
			_lsTouchPoints.AddLast(_currentTouchPoints);
			_numPoints++;
		}

		private void TouchSignatureControl_MouseUp(object sender, MouseEventArgs e)
		{
			// Not gated by AcquireSigEnabled; the first-stroke event fires whenever exactly one
			// stroke is recorded.
			_bMouseDown = false;
			if (_lsTouchPoints.Count == 1)
				OnFirstStrokeCompleted();
		}

		public Bitmap CreateOriginalBitmap()
		{
			// Includes the watermark, signature line and X, unlike CreateBitmap.
			return (Bitmap)this.screenBitmap.Clone();
		}

		public Bitmap CreateBitmap()
		{
			// ClientSize equals the replay bitmap's size, so no rescaling happens.
			return CreateBitmap(this.BackColor, this.ClientSize);
		}

		public Bitmap CreateBitmap(System.Drawing.Color backColor, System.Drawing.Size sz)
		{
			// Strokes are replayed at client size; sz is used only to scale the result afterwards.
			var newBitmap = new Bitmap(this.ClientRectangle.Width, this.ClientRectangle.Height);

			using (var gx = Graphics.FromImage(newBitmap))
			{
				gx.SmoothingMode = SmoothingMode.AntiAlias;
				gx.Clear(backColor);
				foreach (var points in _lsTouchPoints)
				{
					if (points.Count > 0)
					{
						var prevPoint = points.First.Value;
						foreach (var currentPoint in points)
						{
							gx.DrawLine(_pen, prevPoint, currentPoint);
							prevPoint = currentPoint;
						}
					}
				}
			}
			// Size.Empty or a matching size returns the replay unscaled; otherwise, for example
			// 360x180 to 180x90, it is redrawn at half scale and the intermediate bitmap is
			// disposed.
			if (sz != System.Drawing.Size.Empty && sz != newBitmap.Size)
			{
				var newSigBitmap = new Bitmap(sz.Width, sz.Height, newBitmap.PixelFormat);
				using (newBitmap)
				{
					using (var gx = Graphics.FromImage(newSigBitmap))
					{
						gx.DrawImage(newBitmap, new Rectangle(0, 0, newSigBitmap.Width, newSigBitmap.Height), new Rectangle(0, 0, newBitmap.Width, newBitmap.Height), GraphicsUnit.Pixel);
					}
				}
				newBitmap = newSigBitmap;
			}
			return newBitmap;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// TouchSignatureControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.Name = "TouchSignatureControl";
			this.Size = new System.Drawing.Size(360, 180);
			this.Paint += new PaintEventHandler(this.TouchSignatureControl_Paint);
			this.MouseDown += new MouseEventHandler(this.TouchSignatureControl_MouseDown);
			this.MouseMove += new MouseEventHandler(this.TouchSignatureControl_MouseMove);
			this.MouseUp += new MouseEventHandler(this.TouchSignatureControl_MouseUp);
			this.ResumeLayout(false);
		}

	}
}
