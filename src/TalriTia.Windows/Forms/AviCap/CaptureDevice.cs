/*
 * Lists the Video for Windows capture drivers by asking avicap32 for a description of each driver
 * index from 0 to 9, keeping an Id and name for each index that answers. AviCapNativeMethods
 * declares the avicap32 and user32 calls used by this listing and by PreviewWindow. PreviewWindow
 * creates a capture window, drives it with SendMessage using the device's Id, and destroys it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

namespace TalriTia.Windows.Forms.AviCap
{
    /// <summary>
    /// A Video for Windows capture driver (avicap32 driver index 0 to 9).
    /// </summary>
    public class CaptureDevice
    {
        private const int MAX_DRIVERS = 10;

        public CaptureDevice(int id, string name)
        {
            Id = id;
            Name = name;
        }

        public int Id { get; private set; }
        public string Name { get; private set; }

        /// <summary>
        /// The installed capture drivers; none where the system has no avicap32.
        /// </summary>
        public static CaptureDevice[] GetCaptureDevices()
        {
            var devices = new List<CaptureDevice>();
            try
            {
                for (int i = 0; i < MAX_DRIVERS; i++)
                {
                    // Each index gets new 256-character buffers, and their capacities tell the
                    // call how much it may write.
                    var name = new StringBuilder(256);
                    var version = new StringBuilder(256);
                    // A false return means no driver at that index; the loop still tries the later
                    // indexes, so a gap does not cut the list short.
                    if (AviCapNativeMethods.capGetDriverDescription(i, name, name.Capacity, version, version.Capacity))
                        devices.Add(new CaptureDevice(i, name.ToString()));
                }
            }
            catch (DllNotFoundException)
            {
            }
            // If avicap32.dll cannot be loaded, the caught DllNotFoundException leaves the list
            // empty instead of failing.
            return devices.ToArray();
        }
    }

    internal static class AviCapNativeMethods
    {
        /// <summary>
        /// The W entry points with CharSet.Unicode marshal the names and StringBuilders as UTF-16.
        /// </summary>
        [DllImport("avicap32.dll", EntryPoint = "capGetDriverDescriptionW", CharSet = CharSet.Unicode)]
        internal static extern bool capGetDriverDescription(int wDriverIndex, StringBuilder lpszName, int cbName, StringBuilder lpszVer, int cbVer);

        /// <summary>
        /// Returns the handle of a capture window; PreviewWindow passes its own Handle as the
        /// parent, along with its size.
        /// </summary>
        [DllImport("avicap32.dll", EntryPoint = "capCreateCaptureWindowW", CharSet = CharSet.Unicode)]
        internal static extern IntPtr capCreateCaptureWindow(string lpszWindowName, int dwStyle, int x, int y, int nWidth, int nHeight, IntPtr hwndParent, int nID);

        [DllImport("user32.dll", CharSet = CharSet.Unicode)]
        internal static extern IntPtr SendMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);

        [DllImport("user32.dll")]
        internal static extern bool DestroyWindow(IntPtr hWnd);
    }
}
