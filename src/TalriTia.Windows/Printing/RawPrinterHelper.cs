/*
 * Queues raw printer-language bytes as one print job. On Win32NT it goes through the spooler in a
 * fixed order: open printer, start document, start page, write, end page, end document, close
 * printer. Each open step is paired with a closing step in a finally block. On other platforms the
 * bytes are piped into the CUPS lp command. Failure is reported by an exception, never by a false
 * return.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Text;

namespace TalriTia.Windows.Printing
{
    /// <summary>
    /// Sends printer-language data (ZPL, EPL, ...) to a printer queue as a raw job, past the
    /// printer driver. On Windows through the spooler (winspool), elsewhere through CUPS (lp).
    /// </summary>
    public static class RawPrinterHelper
    {
        /// <summary>
        /// A reference type marshaled [In] goes to native code as a pointer to a DOC_INFO_1 with
        /// UTF-16 strings. The field order must match the native struct.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private class DOC_INFO_1
        {
            public string pDocName;
            /// <summary>
            /// Left null, so the job goes to the printer's port and not to a file.
            /// </summary>
            public string pOutputFile;
            public string pDatatype;
        }

        [DllImport("winspool.drv", EntryPoint = "OpenPrinterW", CharSet = CharSet.Unicode, SetLastError = true)]
        private static extern bool OpenPrinter(string pPrinterName, out IntPtr phPrinter, IntPtr pDefault);

        [DllImport("winspool.drv", SetLastError = true)]
        private static extern bool ClosePrinter(IntPtr hPrinter);

        [DllImport("winspool.drv", EntryPoint = "StartDocPrinterW", CharSet = CharSet.Unicode, SetLastError = true)]
        private static extern int StartDocPrinter(IntPtr hPrinter, int level, [In] DOC_INFO_1 pDocInfo);

        [DllImport("winspool.drv", SetLastError = true)]
        private static extern bool EndDocPrinter(IntPtr hPrinter);

        [DllImport("winspool.drv", SetLastError = true)]
        private static extern bool StartPagePrinter(IntPtr hPrinter);

        [DllImport("winspool.drv", SetLastError = true)]
        private static extern bool EndPagePrinter(IntPtr hPrinter);

        [DllImport("winspool.drv", SetLastError = true)]
        private static extern bool WritePrinter(IntPtr hPrinter, byte[] pBytes, int dwCount, out int dwWritten);

        /// <summary>
        /// Sends the text as single-byte Windows-1252 characters, the encoding the label
        /// converters put image bytes into.
        /// </summary>
        public static bool SendStringToPrinter(string docName, string printerName, string data)
        {
            // Code page 1252 maps each character to one byte. Characters outside it are replaced
            // by the encoding's fallback character.
            return SendBytesToPrinter(docName, printerName, Encoding.GetEncoding(1252).GetBytes(data));
        }

        /// <summary>
        /// Queues the bytes as one raw job; throws when the queue does not take it.
        /// </summary>
        public static bool SendBytesToPrinter(string docName, string printerName, byte[] data)
        {
            // On non-Windows platforms the job goes to CUPS instead of winspool.
            if (Environment.OSVersion.Platform != PlatformID.Win32NT)
                return SendThroughCups(docName, printerName, data);

            IntPtr hPrinter;
            // IntPtr.Zero for pDefault opens the printer with default access and settings.
            if (!OpenPrinter(printerName, out hPrinter, IntPtr.Zero))
                throw new Win32Exception(Marshal.GetLastWin32Error());
            // From here on the handle exists, so ClosePrinter must run whatever fails below.
            try
            {
                // The "RAW" datatype makes the spooler pass the bytes to the printer unchanged,
                // without the driver rendering them.
                var docInfo = new DOC_INFO_1 { pDocName = docName, pDatatype = "RAW" };
                // StartDocPrinter returns the job id, or 0 on failure.
                if (StartDocPrinter(hPrinter, 1, docInfo) == 0)
                    throw new Win32Exception(Marshal.GetLastWin32Error());
                try
                {
                    int written;
                    // The calls short-circuit in order, so a failed StartPagePrinter skips the
                    // write. The error read next belongs to whichever call failed.
                    if (!StartPagePrinter(hPrinter) || !WritePrinter(hPrinter, data, data.Length, out written) || !EndPagePrinter(hPrinter))
                        throw new Win32Exception(Marshal.GetLastWin32Error());
                }
                finally
                {
                    // Runs even after a failed page, so a started job is always closed. Its own
                    // result is not checked.
                    EndDocPrinter(hPrinter);
                }
            }
            finally
            {
                ClosePrinter(hPrinter);
            }
            return true;
        }

        private static bool SendThroughCups(string docName, string printerName, byte[] data)
        {
            // -d names the destination queue, -t the job title, and -o raw stops CUPS from
            // filtering the data. The names are quoted so spaces in them survive.
            var psi = new ProcessStartInfo("lp", "-d \"" + printerName + "\" -t \"" + docName + "\" -o raw")
            {
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardError = true,
                RedirectStandardOutput = true,
            };
            using (Process lp = Process.Start(psi))
            {
                // Writing to the base stream sends the bytes as they are, bypassing the
                // StreamWriter's text encoding.
                lp.StandardInput.BaseStream.Write(data, 0, data.Length);
                // Closing stdin marks the end of the job data for lp.
                lp.StandardInput.Close();
                // Standard output is read and discarded. Standard error is kept for the exception
                // message.
                lp.StandardOutput.ReadToEnd();
                string error = lp.StandardError.ReadToEnd();
                // Waiting for exit makes ExitCode available.
                lp.WaitForExit();
                // Any nonzero exit code means the job was not queued, and lp's error text is
                // included in the exception.
                if (lp.ExitCode != 0)
                    throw new InvalidOperationException("lp could not queue the job on printer '" + printerName + "': " + error.Trim());
            }
            return true;
        }
    }
}
