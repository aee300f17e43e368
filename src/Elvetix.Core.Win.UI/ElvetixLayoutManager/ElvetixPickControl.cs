/*
 * Lets a designer select, drag and reorder controls on a form by hooking mouse and paint events.
 * WireControl walks a control's tree and records in _wired which ElvetixControlBase each hooked
 * control belongs to, so a press on any nested child selects its owner. Selection lives in
 * SelectedControl, and each change repaints the old and new owner so only the selected one draws a
 * red frame. A drag runs from MouseDown through MouseMove deltas in screen coordinates to MouseUp,
 * and it moves only the selected control's BaseControl. UnwireControl or UnwireAll detaches the
 * handlers again.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// The screen designer's picking: a click on an unlocked control selects it (framed in red),
    /// dragging moves it inside its parent, and the selected control can be brought to the front
    /// or sent to the back.
    /// </summary>
    public class ElvetixPickControl
    {
        /// <summary>
        /// Maps every hooked control, nested children included, to its owning ElvetixControlBase; a
        /// control already present keeps its first owner.
        /// </summary>
        private readonly Dictionary<Control, ElvetixControlBase> _wired = new Dictionary<Control, ElvetixControlBase>();
        /// <summary>
        /// Last mouse position in screen coordinates, moved forward on each drag step.
        /// </summary>
        private Point _dragStart;
        private bool _bDragging;

        public event EventHandler ControlSelected;

        public ElvetixControlBase SelectedControl { get; private set; }

        /// <summary>
        /// Hooks the mouse of the control and of the controls inside it.
        /// </summary>
        public void WireControl(ElvetixControlBase control)
        {
            if (control.BaseControl != null)
            {
                Wire(control.BaseControl, control);
            }
        }

        private void Wire(Control c, ElvetixControlBase control)
        {
            // Skipping known controls keeps the handlers from being attached twice, which would
            // move the control twice per mouse step.
            if (_wired.ContainsKey(c))
            {
                return;
            }
            _wired.Add(c, control);
            c.MouseDown += Control_MouseDown;
            c.MouseMove += Control_MouseMove;
            c.MouseUp += Control_MouseUp;
            // Only the owner's base control paints the selection frame; its children do not.
            if (c == control.BaseControl)
            {
                c.Paint += Control_Paint;
            }
            // Only the children present now are hooked; controls added later stay unhooked until
            // wired again.
            foreach (Control child in c.Controls)
            {
                Wire(child, control);
            }
        }

        public void UnwireControl(ElvetixControlBase control)
        {
            UnwireControl(control, control.BaseControl);
        }

        internal void UnwireControl(ElvetixControlBase control, Control baseControl)
        {
            // Iterates a copy because Unwire removes entries, and a Dictionary cannot change while
            // it is being enumerated.
            foreach (KeyValuePair<Control, ElvetixControlBase> pair in new List<KeyValuePair<Control, ElvetixControlBase>>(_wired))
            {
                if (pair.Value == control)
                {
                    Unwire(pair.Key);
                }
            }
            if (SelectedControl == control)
            {
                SelectedControl = null;
                // Repaints the given control so its red frame disappears.
                if (baseControl != null) baseControl.Invalidate();
            }
        }

        public void UnwireAll()
        {
            foreach (Control c in new List<Control>(_wired.Keys))
            {
                Unwire(c);
            }
            SelectedControl = null;
        }

        private void Unwire(Control c)
        {
            _wired.Remove(c);
            c.MouseDown -= Control_MouseDown;
            c.MouseMove -= Control_MouseMove;
            c.MouseUp -= Control_MouseUp;
            // Removing a Paint handler that was never attached, as on children, has no effect.
            c.Paint -= Control_Paint;
            c.Invalidate();
        }

        public void SelectControl(ElvetixControlBase control)
        {
            // Reselecting the same control neither repaints nor raises ControlSelected; passing
            // null clears the selection.
            if (control == SelectedControl)
            {
                return;
            }
            ElvetixControlBase previous = SelectedControl;
            SelectedControl = control;
            // Both repaints are needed: the previous control erases its frame and the new one
            // draws it.
            if (previous != null && previous.BaseControl != null) previous.BaseControl.Invalidate();
            if (control != null && control.BaseControl != null) control.BaseControl.Invalidate();
            if (ControlSelected != null)
            {
                ControlSelected(this, EventArgs.Empty);
            }
        }

        public void BringToFront(ElvetixControlBase control)
        {
            if (control != null && control.BaseControl != null)
            {
                control.BaseControl.BringToFront();
            }
        }

        public void SendToBack(ElvetixControlBase control)
        {
            if (control != null && control.BaseControl != null)
            {
                control.BaseControl.SendToBack();
            }
        }

        private void Control_MouseDown(object sender, MouseEventArgs e)
        {
            ElvetixControlBase control;
            // Right and middle presses are ignored, and so are controls no longer in _wired.
            if (e.Button != MouseButtons.Left || !_wired.TryGetValue((Control)sender, out control))
            {
                return;
            }
            SelectControl(control);
            // Screen coordinates keep positions comparable while the pointer crosses different
            // child controls.
            _dragStart = Control.MousePosition;
            _bDragging = true;
        }

        private void Control_MouseMove(object sender, MouseEventArgs e)
        {
            if (!_bDragging || SelectedControl == null || SelectedControl.BaseControl == null)
            {
                return;
            }
            Point mouse = Control.MousePosition;
            Control c = SelectedControl.BaseControl;
            // Moves by the delta since the last step: a control at (20,30) with start (100,100)
            // and mouse (105,98) goes to (25,28), and the start becomes (105,98).
            c.Location = new Point(c.Left + mouse.X - _dragStart.X, c.Top + mouse.Y - _dragStart.Y);
            _dragStart = mouse;
        }

        private void Control_MouseUp(object sender, MouseEventArgs e)
        {
            // A release of any button on any hooked control ends the drag.
            _bDragging = false;
        }

        private void Control_Paint(object sender, PaintEventArgs e)
        {
            Control c = (Control)sender;
            ElvetixControlBase control;
            if (_wired.TryGetValue(c, out control) && control == SelectedControl)
            {
                using (var pen = new Pen(Color.Red, 2))
                {
                    // Inset by one pixel so the frame sits inside the control's edge; for a 100x50
                    // control the rectangle is 98x48 at (1,1).
                    e.Graphics.DrawRectangle(pen, 1, 1, c.Width - 2, c.Height - 2);
                }
            }
        }
    }
}
