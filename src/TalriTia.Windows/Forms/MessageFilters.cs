using System;
using System.Drawing;
using System.Windows.Forms;

namespace TalriTia.Windows.Forms
{
    public enum BackForwardButton
    {
        Back,
        Forward,
    }

    public class BackForwardButtonPressedEventArgs : EventArgs
    {
        public BackForwardButtonPressedEventArgs(BackForwardButton button)
        {
            Button = button;
        }

        public BackForwardButton Button { get; private set; }
    }

    public class MouseWheelEventArgs : EventArgs
    {
        public MouseWheelEventArgs(int clicks, Point screenLocation)
        {
            Clicks = clicks;
            ScreenLocation = screenLocation;
        }

        /// <summary>
        /// Wheel notches turned: positive away from the user, negative towards.
        /// </summary>
        public int Clicks { get; private set; }

        public Point ScreenLocation { get; private set; }

        /// <summary>
        /// Set to true to keep the message from reaching the control under the mouse.
        /// </summary>
        public bool Handled { get; set; }
    }

    /// <summary>
    /// Base of the message filters that only look at messages for one window or its children.
    /// </summary>
    public abstract class WindowMessageFilter : IMessageFilter
    {
        private readonly IntPtr _hWnd;

        protected WindowMessageFilter(IntPtr hWnd)
        {
            _hWnd = hWnd;
        }

        protected bool IsForWindow(IntPtr hWnd)
        {
            for (Control c = Control.FromChildHandle(hWnd); c != null; c = c.Parent)
            {
                if (c.Handle == _hWnd)
                    return true;
            }
            return false;
        }

        public abstract bool PreFilterMessage(ref Message m);
    }

    /// <summary>
    /// Raises ButtonPressed when the mouse's back (XButton1) or forward (XButton2) button is
    /// released over the window.
    /// </summary>
    public class BackForwardButtonFilter : WindowMessageFilter
    {
        private const int WM_XBUTTONUP = 0x020C;
        private const int XBUTTON1 = 1;

        public event EventHandler<BackForwardButtonPressedEventArgs> ButtonPressed;

        public BackForwardButtonFilter(IntPtr hWnd) : base(hWnd) { }

        public override bool PreFilterMessage(ref Message m)
        {
            if (m.Msg != WM_XBUTTONUP || !IsForWindow(m.HWnd))
                return false;
            int xButton = (int)((m.WParam.ToInt64() >> 16) & 0xFFFF);
            var handler = ButtonPressed;
            if (handler != null)
                handler(this, new BackForwardButtonPressedEventArgs(xButton == XBUTTON1 ? BackForwardButton.Back : BackForwardButton.Forward));
            return false;
        }
    }

    /// <summary>
    /// Raises MouseWheelMoved for wheel messages over the window; a handler that sets Handled
    /// swallows the message.
    /// </summary>
    public class MouseWheelFilter : WindowMessageFilter
    {
        private const int WM_MOUSEWHEEL = 0x020A;
        private const int WHEEL_DELTA = 120;

        public event EventHandler<MouseWheelEventArgs> MouseWheelMoved;

        public MouseWheelFilter(IntPtr hWnd) : base(hWnd) { }

        public override bool PreFilterMessage(ref Message m)
        {
            if (m.Msg != WM_MOUSEWHEEL || !IsForWindow(m.HWnd))
                return false;
            var handler = MouseWheelMoved;
            if (handler == null)
                return false;
            long wParam = m.WParam.ToInt64(), lParam = m.LParam.ToInt64();
            var e = new MouseWheelEventArgs((short)(wParam >> 16) / WHEEL_DELTA, new Point((short)lParam, (short)(lParam >> 16)));
            handler(this, e);
            return e.Handled;
        }
    }
}
