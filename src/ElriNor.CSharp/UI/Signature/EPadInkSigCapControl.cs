/*
 * Captures pen input from a signature pad's ActiveX control as a list of points and draws it as
 * strokes in a nested picture box. The constructor builds the picture box, a Clear button and the
 * ActiveX host, then opens the first device of the matching provider and reads its coordinate
 * range. Each PadData event scales raw pad coordinates to picture-box pixels and appends touching
 * samples to one LinkedList shared by the control and the picture box, with a NaN point between
 * strokes. Painting and GetImage both render through DrawSignature, while ClearTablet and disposal
 * drop the list.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace ElriNor.UI.Signature
{
    public class EPadInkSigCapControl : UserControl, ISigCapControl
    {
        #region Custom Control
        /// <summary>
        /// Keeps a reference to the same point list the outer control fills, so each repaint shows
        /// every sample received so far.
        /// </summary>
        private class SignaturePictureBox : PictureBox
        {
            public SignaturePictureBox()
            {
            }

            public LinkedList<PointF> SignaturePoints { get; set; }

            public void Clear()
            {
                // With no list, OnPaint draws no strokes, so the repaint that Invalidate queues
                // leaves only the background.
                this.SignaturePoints = null;
                this.Invalidate();
            }

            /// <summary>
            /// Draws the points as connected lines, starting a new line after each point whose X is
            /// NaN. It draws nothing when the list is null or
            /// empty, so the target is left untouched in that case.
            /// </summary>
            public void DrawSignature(LinkedList<PointF> signaturePoints, Graphics gx)
            {
                if (signaturePoints != null && signaturePoints.Count > 0)
                {
                    int i = 0;
                    PointF prev = PointF.Empty;

                    using (var drawPen = new Pen(Color.Black, 1.0f))
                    {
                        // Fills the target with the box's background first, so a bitmap from
                        // GetImage gets that color instead of its initial pixels.
                        gx.Clear(this.BackColor);

                        foreach (PointF p in signaturePoints)
                        {
                            if (float.IsNaN(p.X))
                            {
                                // i counts points in the current stroke, and resetting it stops
                                // the next point from joining the previous stroke's last point.
                                i = 0;
                                continue;
                            }

                            if (i == 0)
                            {
                                // The first point of a stroke is drawn as a zero-length line, and
                                // every later point is joined to prev.
                                gx.DrawLine(drawPen, p.X, p.Y, p.X, p.Y);
                            }
                            else
                            {
                                gx.DrawLine(drawPen, prev.X, prev.Y, p.X, p.Y);
                            }
                            prev = p;
                            i++;
                        }
                    }
                }
            }

            protected override void OnPaint(PaintEventArgs e)
            {
                if (this.SignaturePoints != null)
                {
                    DrawSignature(this.SignaturePoints, e.Graphics);
                }
            }
        }

        private TableLayoutPanel layout;
        private SignaturePictureBox pbSig;
        private Infragistics.Win.Misc.UltraButton btnClear;
        private AxGIIEPADLib.AxGIIEPad axGIIEPad1;
        /// <summary>
        /// Set by each non-touch report, so the next touching report starts a new stroke.
        /// </summary>
        private bool _isFirstTouch;
        private long _lastX;
        private long _lastY;
        /// <summary>
        /// Device coordinate range, read once when the connection opens and used to scale every
        /// PadData sample into pixels.
        /// </summary>
        private int _xMin;
        private int _xMax;
        private int _yMin;
        private int _yMax;
        /// <summary>
        /// The same instance is assigned to pbSig.SignaturePoints when the first PadData event
        /// creates it.
        /// </summary>
        private LinkedList<PointF> _signaturePoints;
        private System.ComponentModel.IContainer components;
        #endregion

        #region Constructor Setup
        public EPadInkSigCapControl()
        {
            InitializeComponent();

            var resources = new System.ComponentModel.ComponentResourceManager(typeof(EPadInkSigCapControl));

            this.pbSig = new SignaturePictureBox();
            this.pbSig.Left = 0;
            this.pbSig.Top = 0;
            this.pbSig.Anchor = AnchorStyles.Left | AnchorStyles.Top;
            // Width comes from the control's size at this point, and the height is set later by
            // ResizeMyself.
            this.pbSig.Width = this.Width;

            this.Controls.Add(this.pbSig);

            this.btnClear = new Infragistics.Win.Misc.UltraButton();
            this.btnClear.Size = new System.Drawing.Size(96, 32);
            this.btnClear.Text = "Clear";
            this.btnClear.Click += new System.EventHandler(BtnClear_Click);

            this.Controls.Add(btnClear);

            this.axGIIEPad1 = new AxGIIEPADLib.AxGIIEPad();
            ((System.ComponentModel.ISupportInitialize)(this.axGIIEPad1)).BeginInit();
            this.axGIIEPad1.Enabled = true;
            this.axGIIEPad1.Location = new System.Drawing.Point(64, 336);
            this.axGIIEPad1.Name = "axGIIEPad1";
            this.axGIIEPad1.Size = new System.Drawing.Size(16, 15);
            this.axGIIEPad1.TabIndex = 0;
            // Every captured point arrives through this handler.
            this.axGIIEPad1.PadData += new AxGIIEPADLib._DGIIEPadEvents_PadDataEventHandler(this.axGIIEPad1_PadData);
            this.Controls.Add(this.axGIIEPad1);
            ((System.ComponentModel.ISupportInitialize)(this.axGIIEPad1)).EndInit();

            // Hardware setup runs during construction, so each new instance queries and opens the
            // pad.
            this.InitSigCapHardware();
            this.Disposed += EPadInkSigCapControl_Disposed;
        }

        private void BtnClear_Click(object sender, EventArgs e)
        {
            ClearTablet();
        }

        /// <summary>
        /// The connection is closed before the provider, and exceptions are swallowed so that
        /// disposal always finishes and the field is always nulled.
        /// </summary>
        private void EPadInkSigCapControl_Disposed(object sender, EventArgs e)
        {
            try
            {
                if (IsOpen)
                {
                    axGIIEPad1.CloseConnection();
                    IsOpen = false;
                }

                if (IsConnected)
                {
                    axGIIEPad1.CloseProvider();
                    IsConnected = false;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                this.axGIIEPad1 = null;
            }

            this._signaturePoints = null;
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
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "EPadInkSigCapControl";
            this.Size = new System.Drawing.Size(358, 153);
            this.ResumeLayout(false);
        }
        #endregion

        #region Public Methods
        public bool HasSignature { get; private set; }

        private void InitSigCapHardware()
        {
            short providerCount = this.axGIIEPad1.GetNumProviders();

            var pList = new List<string>();
            string pad = null;

            // Cycle through each of the providers and decide which one is the EPad-Ink
            //
            for (int i = 0; i < providerCount; i++)
            {
                string p = this.axGIIEPad1.GetProviderClassID(Convert.ToInt16(i));
                string desc = this.axGIIEPad1.GetProviderDescription(ref p);

                string s = p + " - " + desc;

                // The match ignores case, and when several providers match, the last one in the
                // loop is used.
                if (s.ToLower().Contains("epad-ink"))
                {
                    pad = p;
                }

                pList.Add(s);
            }

            // Open the connection
            //
            if (pad != null && axGIIEPad1.OpenProvider(ref pad))
            {
                // IsConnected is set before OpenConnection, so if that call fails, disposal still
                // closes the provider; a provider without devices is closed here right away.
                if (axGIIEPad1.GetNumDevices() > 0)
                {
                    this.IsConnected = true;

                    if (axGIIEPad1.OpenConnection(Convert.ToInt16(0)))
                    {
                        this.IsOpen = true;

                        // These ranges stay zero unless this branch runs.
                        this._xMin = this.axGIIEPad1.ConnGetDataRangeMinX();
                        this._xMax = this.axGIIEPad1.ConnGetDataRangeMaxX();
                        this._yMin = this.axGIIEPad1.ConnGetDataRangeMinY();
                        this._yMax = this.axGIIEPad1.ConnGetDataRangeMaxY();

                        double x = Math.Round(this.axGIIEPad1.ConnGetPhysicalX(), 2);
                        double y = Math.Round(this.axGIIEPad1.ConnGetPhysicalY(), 2);

                        return;
                    }
                }
                else
                {
                    this.axGIIEPad1.CloseProvider();
                    this.IsOpen = false;
                }
            }
        }

        private bool IsOpen { get; set; }

        private bool IsConnected { get; set; }

        public bool SigCapPadEnabled { get; set; }

        public void ResizeMyself()
        {
            // We want the picturebox to resize itself according to the resolution of the EPad-Ink
            //
            pbSig.Width = this.Width;
            // The pad's physical size sets the aspect ratio of the drawing area.
            double x = this.axGIIEPad1.ConnGetPhysicalX();
            double y = this.axGIIEPad1.ConnGetPhysicalY();

            // Skips resizing when either dimension is zero, which also avoids dividing by zero.
            if (x * y != 0)
            {
                // Example: with a physical size of 4.0 by 1.5 and a width of 358, the height is
                // 0.375 × 358 = 134.25, which becomes 134; the control then becomes 134 + 32 + 8 =
                // 174 pixels tall, and the button sits at the right edge, 4 pixels below the
                // drawing.
                pbSig.Height = Convert.ToInt32((y / x) * pbSig.Width);
                this.Height = pbSig.Height + btnClear.Height + 8;
                btnClear.Location = new Point(pbSig.Right - btnClear.Width, pbSig.Bottom + 4);
                pbSig.Clear();
            }
        }

        public void ClearTablet()
        {
            HasSignature = false;

            // The next PadData event creates a new list and links it to pbSig again.
            this._signaturePoints = null;
            pbSig.Clear();
        }

        public System.Drawing.Image GetImage()
        {
            // Returns null when nothing was captured; otherwise returns a new bitmap the size of
            // pbSig, which the caller must dispose.
            if (this._signaturePoints != null && this._signaturePoints.Count > 0)
            {
                var img = new System.Drawing.Bitmap(pbSig.Width, pbSig.Height);

                using (Graphics gx = Graphics.FromImage(img))
                {
                    pbSig.DrawSignature(this._signaturePoints, gx);
                }

                return img;
            }
            else
            {
                return null;
            }

        }
        #endregion

        #region Private Methods
        private void axGIIEPad1_PadData(object sender, AxGIIEPADLib._DGIIEPadEvents_PadDataEvent e)
        {
            var pen = new Pen(Color.Black, 1.0f);

            // Maps the device range onto the box width. Example: with a range of 0 to 2000, a
            // width of 358 and abs_x 1000, currentX is 358 × 1000 / 2000 = 179. Multiplying before
            // dividing keeps precision.
            long currentX = pbSig.Width * (e.abs_x - this._xMin) / (this._xMax - this._xMin);
            long currentY = pbSig.Height * (e.abs_y - this._yMin) / (this._yMax - this._yMin);

            if (currentX > pbSig.Width || currentX < 0)
            {
                MessageBox.Show("problem");
            }

            // The list is created on first use and handed to the picture box so both read the same
            // points.
            if (_signaturePoints == null)
            {
                this._signaturePoints = new LinkedList<PointF>();
                this.pbSig.SignaturePoints = this._signaturePoints;
            }

            if (e.fTouch)
            {
                // Only touching reports are stored, and they count as a signature.
                this.HasSignature = true;

                if (this._isFirstTouch)
                {
                    this._isFirstTouch = false;

                    // A separator is added only after existing points, so the list never starts
                    // with NaN.
                    if (this._signaturePoints.Count > 0)
                    {
                        this._signaturePoints.AddLast(new PointF(float.NaN, float.NaN));
                    }
                }

                this._signaturePoints.AddLast(new PointF(currentX, currentY));
            }
            else
            {
                // Non-touch reports are not stored; they only end the current stroke.
                this._isFirstTouch = true;
            }

            // Every report, touching or not, queues a repaint.
            pbSig.Invalidate();

            this._lastX = currentX;
            this._lastY = currentY;
        }

        #endregion
    }
}
