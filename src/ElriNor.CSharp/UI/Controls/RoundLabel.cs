/*
 * Draws a label as a rounded rectangle: OnPaint gets a path over the client area from
 * _getRoundRectangle, fills and outlines it in _BackColor, then draws the text on top.
 */
using System.ComponentModel;

namespace ElriNor.UI.Controls
{
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;

    /// <summary>
    /// Round rect label.
    /// </summary>
    public class RoundLabel : Label
    {
        /// <summary>
        /// Gets or sets the rect background color.
        /// </summary>
        [Browsable(true)]
        public Color _BackColor { get; set; }

        /// <summary>
        /// Gets or sets the corner radius.
        /// </summary>
        public int CornerRadius { get; set; } = 20;

        public RoundLabel()
        {
            this.DoubleBuffered = true;
        }

        /// <summary>
        /// base.OnPaint is never called, so the label's own text drawing is skipped and only this
        /// shape and text appear.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            using (GraphicsPath roundRect = this._getRoundRectangle(this.ClientRectangle))
            {
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
                using (SolidBrush b = new SolidBrush(this._BackColor))
                {
                    e.Graphics.FillPath(b, roundRect);
                }

                using (Pen p = new Pen(this._BackColor, 1))
                {
                    e.Graphics.DrawPath(p, roundRect);
                }

                // Default TextRenderer flags are used, so the label's TextAlign setting has no
                // effect here.
                TextRenderer.DrawText(e.Graphics, this.Text, Font, this.ClientRectangle, this.ForeColor);
            }
        }

        /// <summary>
        /// AddArc takes a bounding box, so CornerRadius is the arc's diameter; the four 90-degree
        /// arcs run clockwise from the top-left, and CloseAllFigures joins them with straight
        /// edges.
        /// </summary>
        private GraphicsPath _getRoundRectangle(Rectangle rectangle)
        {
            int CornerRadius = this.CornerRadius;
            // Keeps the right and bottom arcs inside the area: for a width of 50 and CornerRadius
            // 20, the right arcs start at x=29 and end at the last column, 49.
            int inset = 1;
            GraphicsPath roundedRect = new GraphicsPath();
            roundedRect.AddArc(rectangle.X, rectangle.Y, CornerRadius, CornerRadius, 180, 90);
            roundedRect.AddArc(rectangle.X + rectangle.Width - CornerRadius - inset, rectangle.Y, CornerRadius, CornerRadius, 270, 90);

            roundedRect.AddArc(rectangle.X + rectangle.Width - CornerRadius - inset, rectangle.Y + rectangle.Height - CornerRadius - inset, CornerRadius, CornerRadius, 0, 90);
            roundedRect.AddArc(rectangle.X, rectangle.Y + rectangle.Height - CornerRadius - inset, CornerRadius, CornerRadius, 90, 90);
            roundedRect.CloseAllFigures();
            return roundedRect;
        }
    }
}
