// Stand-in for TMGDevelopment's PrintForm component (TMGDevelopment.Windows.Forms), used by GalnoRel's
// IntraDesigner (label printing, previews) and ElriNor's MainForm. A PrintDocument that prints its
// BodyContainer and the controls in it through System.Drawing.Printing: each visible control is drawn
// with DrawToBitmap at its place (one control pixel is one page unit, a hundredth of an inch), then
// PostDraw is raised for it with the graphics set to the control's own coordinates. Only the members
// the callers use are here.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Windows.Forms;
using TMGDevelopment.Printing;

namespace TMGDevelopment.Windows.Forms
{
    /// <summary>Parts of the page that can be fitted to it.</summary>
    public enum PageElement
    {
        None = 0,
        /// <summary>The body container is shrunk to fit the page's margins.</summary>
        Body = 1,
    }

    public class PostDrawEventArgs : EventArgs
    {
        public PostDrawEventArgs(Control control, Graphics graphics)
        {
            Control = control;
            Graphics = graphics;
        }

        /// <summary>The control just drawn (with its children).</summary>
        public Control Control { get; }

        /// <summary>The page graphics, translated and scaled to the control's coordinates.</summary>
        public Graphics Graphics { get; }
    }

    public class PrintForm : PrintDocument
    {
        readonly Dictionary<Type, IPrintMethodAdapter> _printMethods = new Dictionary<Type, IPrintMethodAdapter>();
        readonly Dictionary<Control, Color> _printBackColors = new Dictionary<Control, Color>();
        bool _printing;

        public PrintForm(IContainer container)
        {
            container.Add(this);
        }

        /// <summary>Raised after each control has been drawn on the printout.</summary>
        public event EventHandler<PostDrawEventArgs> PostDraw;

        /// <summary>The control whose contents make the page.</summary>
        public Control BodyContainer { get; set; }

        /// <summary>True: a control that fails to draw shows the error in its place; false: the error is thrown.</summary>
        public bool ShowErrorsOnPrintout { get; set; } = true;

        /// <summary>True: a control no print method supports is shown as a grey box with its type; false: it is left out.</summary>
        public bool ShowUnsupportedControlsOnPrintout { get; set; } = true;

        public PageElement AutoFit { get; set; }

        /// <summary>The print method of the given type (a type implementing IPrintMethodAdapter), made once per form.</summary>
        public IPrintMethodAdapter GetPrintMethod(Type printMethodType)
        {
            IPrintMethodAdapter method;
            if (!_printMethods.TryGetValue(printMethodType, out method))
            {
                method = (IPrintMethodAdapter)Activator.CreateInstance(printMethodType);
                _printMethods.Add(printMethodType, method);
            }
            return method;
        }

        /// <summary>While printing, the control is drawn with this back colour; Color.Empty is the paper's white.</summary>
        public void SetBackColorWhilePrinting(Control control, Color color)
        {
            _printBackColors[control] = color;
        }

        /// <summary>Draws the control and its children into bounds at the given scale, raising PostDraw for each.</summary>
        public void PrintControl(Graphics g, Rectangle bounds, Control control, float scale)
        {
            GraphicsState state = g.Save();
            try
            {
                g.IntersectClip(bounds);
                g.TranslateTransform(bounds.X, bounds.Y);
                g.ScaleTransform(scale, scale);
                DrawControl(g, control);
                // Children are drawn bottom-up: the last in Controls is the lowest in z-order.
                for (int i = control.Controls.Count - 1; i >= 0; i--)
                {
                    Control child = control.Controls[i];
                    // A control in a form not shown reports Visible false, and so do its children.
                    if (child.Visible || !control.Visible)
                        PrintControl(g, new Rectangle(child.Location, child.Size), child, 1.0F);
                }
                PostDraw?.Invoke(this, new PostDrawEventArgs(control, g));
            }
            finally
            {
                g.Restore(state);
            }
        }

        void DrawControl(Graphics g, Control control)
        {
            Rectangle own = new Rectangle(Point.Empty, control.Size);
            if (own.Width <= 0 || own.Height <= 0)
                return;
            if (!IsSupported(control.GetType()))
            {
                if (ShowUnsupportedControlsOnPrintout)
                {
                    g.FillRectangle(Brushes.LightGray, own);
                    g.DrawString(control.GetType().Name, SystemFonts.DefaultFont, Brushes.Black, own);
                }
                return;
            }
            Color backColor = Color.Empty;
            bool recolor = _printing && _printBackColors.TryGetValue(control, out backColor);
            Color oldBackColor = control.BackColor;
            try
            {
                if (recolor)
                    control.BackColor = backColor.IsEmpty ? Color.White : backColor;
                using (Bitmap bmp = new Bitmap(own.Width, own.Height))
                {
                    control.DrawToBitmap(bmp, own);
                    g.DrawImage(bmp, own);
                }
            }
            catch (Exception ex)
            {
                if (!ShowErrorsOnPrintout)
                    throw;
                g.DrawString(ex.Message, SystemFonts.DefaultFont, Brushes.Red, own);
            }
            finally
            {
                if (recolor)
                    control.BackColor = oldBackColor;
            }
        }

        /// <summary>WinForms' own controls are always supported; others when a print method names their type.</summary>
        bool IsSupported(Type type)
        {
            if (type.Namespace != null && type.Namespace.StartsWith("System.Windows.Forms", StringComparison.Ordinal))
                return true;
            foreach (IPrintMethodAdapter method in _printMethods.Values)
            {
                if (method.Supports(type))
                    return true;
            }
            return false;
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            _printing = true;
            base.OnBeginPrint(e);
        }

        protected override void OnEndPrint(PrintEventArgs e)
        {
            _printing = false;
            base.OnEndPrint(e);
        }

        /// <summary>Prints BodyContainer on one page at the top left of the margins.</summary>
        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            Control body = BodyContainer;
            if (body == null)
                throw new InvalidOperationException("PrintForm has no BodyContainer to print.");
            float scale = 1.0F;
            if (AutoFit == PageElement.Body && body.Width > 0 && body.Height > 0)
                scale = Math.Min(1.0F, Math.Min((float)e.MarginBounds.Width / body.Width, (float)e.MarginBounds.Height / body.Height));
            Rectangle bounds = new Rectangle(e.MarginBounds.Location,
                new Size((int)Math.Ceiling(body.Width * scale), (int)Math.Ceiling(body.Height * scale)));
            PrintControl(e.Graphics, bounds, body, scale);
            e.HasMorePages = false;
        }
    }
}
