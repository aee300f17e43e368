/*
 * Label that draws antialiased text, fills its client area with BackColor unless that color is
 * transparent or empty, and can let mouse input fall through. While Clickthrough is true, hit-test
 * messages are answered as transparent, so Windows routes the mouse to the window underneath.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.Controls {
	public class Label2 : Label {
		private const int WM_NCHITTEST = 0x0084;
		private const int HTTRANSPARENT = -1;

		protected override void OnPaint(PaintEventArgs e) {
			e.Graphics.TextRenderingHint = TextRenderingHint.AntiAlias;
			base.OnPaint(e);
		}

		protected override void OnPaintBackground(PaintEventArgs e) {
			base.OnPaintBackground(e);

			// Transparent or empty colors skip the fill, leaving what the base painted.
			if (BackColor != Color.Transparent && BackColor != Color.Empty) {
				using (var brush = new SolidBrush(BackColor)) {
					e.Graphics.FillRectangle(brush, ClientRectangle);
				}
			}
		}

		[DefaultValue(false)]
		public bool Clickthrough {
			get;
			set;
		}

		protected override void WndProc(ref Message m) {
			// respond to mouse clicks on the control by passing
			// them to the control below it.
			if (Clickthrough) {
				if (m.Msg == WM_NCHITTEST) {
					// Base is skipped here so this HTTRANSPARENT result stands; every other
					// message still reaches base.
					m.Result = new System.IntPtr(HTTRANSPARENT);
				}
				else {
					base.WndProc(ref m);
				}
			}
			else {
				base.WndProc(ref m);
			}
		}
	}
}
