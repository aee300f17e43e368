/*
 * Reports whether Windows sees a touch digitizer, and injects one typed key press into the focused
 * control. On Windows, SendKey sends a native key-down then key-up event for the key's virtual-key
 * code. Elsewhere, it converts the key into WinForms SendKeys syntax through ToSendKeysText. The
 * platform is checked again on every call; nothing is cached.
 */
using System;
using System.Windows.Forms;
using TalriTia.Windows.Win32Api;

namespace TalriTia.Windows.Forms
{
    public static class InputHelper
    {
        /// <summary>
        /// GetSystemMetrics index for the most touch contacts the digitizer supports; a result of 0
        /// means there is no touch input.
        /// </summary>
        private const int SM_MAXIMUMTOUCHES = 95;
        private const uint KEYEVENTF_KEYUP = 0x0002;

        private static bool IsWindows
        {
            get { return Environment.OSVersion.Platform == PlatformID.Win32NT; }
        }

        /// <summary>
        /// True when Windows reports a touch digitizer; other systems give no such report here.
        /// </summary>
        public static bool IsTouchEnabled
        {
            // The && short-circuits, so user32 is never called when the platform is not Win32NT.
            get { return IsWindows && User32.GetSystemMetrics(SM_MAXIMUMTOUCHES) > 0; }
        }

        /// <summary>
        /// Presses and releases the key, so the focused control receives it as typed input.
        /// </summary>
        public static void SendKey(Keys key)
        {
            if (IsWindows)
            {
                // The byte cast keeps only the low eight bits, the virtual-key code, so modifier
                // bits such as Keys.Shift are dropped. Keys.Shift | Keys.A therefore sends a plain
                // A.
                User32.keybd_event((byte)key, 0, 0, UIntPtr.Zero);
                // The key-up with the same code must follow; without it the system would treat the
                // key as still held down.
                User32.keybd_event((byte)key, 0, KEYEVENTF_KEYUP, UIntPtr.Zero);
                // Returning here keeps the SendKeys path from typing the key a second time.
                return;
            }
            SendKeys.Send(ToSendKeysText(key));
        }

        private static string ToSendKeysText(Keys key)
        {
            if (key >= Keys.A && key <= Keys.Z)
            {
                string letter = key.ToString();
                // SendKeys types letters literally, so case is decided here: upper case only while
                // Shift is held at the moment of the call.
                return (Control.ModifierKeys & Keys.Shift) == Keys.Shift ? letter : letter.ToLowerInvariant();
            }
            if (key >= Keys.D0 && key <= Keys.D9)
                return ((char)('0' + (key - Keys.D0))).ToString();
            if (key >= Keys.NumPad0 && key <= Keys.NumPad9)
                return ((char)('0' + (key - Keys.NumPad0))).ToString();
            switch (key)
            {
                case Keys.Space: return " ";
                case Keys.Back: return "{BACKSPACE}";
                case Keys.Divide:
                case Keys.OemQuestion: return "/";
                case Keys.Oemplus: return "=";
                case Keys.OemMinus: return "-";
                case Keys.OemPeriod: return ".";
                // SendKeys requires brackets to be enclosed in braces.
                case Keys.OemOpenBrackets: return "{[}";
                case Keys.OemCloseBrackets: return "{]}";
                case Keys.OemBackslash:
                case Keys.OemPipe: return "\\";
                case Keys.Oemtilde: return "`";
                case Keys.OemQuotes: return "'";
                // Any other key becomes its enum name in braces, e.g. Keys.Tab gives "{TAB}".
                default: return "{" + key.ToString().ToUpperInvariant() + "}";
            }
        }
    }
}
