using System;
using System.Runtime.InteropServices;

namespace TalriTia.Windows
{
    /// <summary>
    /// Session settings of WinInet, the HTTP stack of the WebBrowser control on Windows (Internet
    /// Explorer). Elsewhere the browser control does not use WinInet and there is nothing to set.
    /// </summary>
    public static class WinInetHelper
    {
        private const int INTERNET_OPTION_END_BROWSER_SESSION = 42;
        private const int INTERNET_OPTION_SUPPRESS_BEHAVIOR = 81;
        private const int INTERNET_SUPPRESS_COOKIE_PERSIST = 3;

        [DllImport("wininet.dll", SetLastError = true)]
        private static extern bool InternetSetOption(IntPtr hInternet, int dwOption, IntPtr lpBuffer, int dwBufferLength);

        private static bool IsWindows
        {
            get { return Environment.OSVersion.Platform == PlatformID.Win32NT; }
        }

        /// <summary>
        /// Keeps the cookies of this process in memory only, so a login does not outlive it.
        /// </summary>
        public static bool SupressCookiePersist()
        {
            if (!IsWindows)
                return false;
            IntPtr buffer = Marshal.AllocHGlobal(sizeof(int));
            try
            {
                Marshal.WriteInt32(buffer, INTERNET_SUPPRESS_COOKIE_PERSIST);
                return InternetSetOption(IntPtr.Zero, INTERNET_OPTION_SUPPRESS_BEHAVIOR, buffer, sizeof(int));
            }
            finally
            {
                Marshal.FreeHGlobal(buffer);
            }
        }

        /// <summary>
        /// Drops the session cookies of this process, so the next page starts a new session.
        /// </summary>
        public static bool EndBrowserSession()
        {
            return IsWindows && InternetSetOption(IntPtr.Zero, INTERNET_OPTION_END_BROWSER_SESSION, IntPtr.Zero, 0);
        }
    }
}
