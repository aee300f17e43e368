using System;
using System.Diagnostics;
using System.IO;

namespace TalriTia.Windows.Utils
{
    public static class GlobalUtils
    {
        /// <summary>
        /// Opens the directory in the file manager, on Windows with the file selected.
        /// </summary>
        public static void OpenTargetDirectory(string directory, string fileName)
        {
            if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                Process.Start("explorer.exe", "/select,\"" + Path.Combine(directory, fileName) + "\"");
            else
                Process.Start("xdg-open", "\"" + directory + "\"");
        }
    }
}
