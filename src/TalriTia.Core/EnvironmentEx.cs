using System;

namespace TalriTia.Core
{
    public static class EnvironmentEx
    {
        /// <summary>
        /// True on Windows Vista (NT 6.0) or later; false on older Windows and on other systems.
        /// </summary>
        public static bool IsVistaOrLater
        {
            get
            {
                return Environment.OSVersion.Platform == PlatformID.Win32NT && Environment.OSVersion.Version.Major >= 6;
            }
        }
    }
}
