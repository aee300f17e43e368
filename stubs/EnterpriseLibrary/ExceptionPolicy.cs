// Stand-in for Enterprise Library's ExceptionPolicy (Exception Handling Application Block). The real
// block reads its policies from the exe's configuration; this stand-in applies one plain policy under
// any name: it logs the exception through TextExceptionFormatter to the trace and to a log file in the
// temp folder, and reports it as handled (no rethrow).
using System;
using System.Diagnostics;
using System.IO;

namespace Microsoft.Practices.EnterpriseLibrary.ExceptionHandling
{
    public static class ExceptionPolicy
    {
        private static readonly object logLock = new object();

        /// <summary>The file the stand-in's policy appends to.</summary>
        public static string LogFilePath
        {
            get { return Path.Combine(Path.GetTempPath(), "ExceptionHandling.log"); }
        }

        /// <summary>
        /// Logs exceptionToHandle under policyName. Returns whether the caller should rethrow: the
        /// stand-in's policy handles the exception, so it returns false.
        /// </summary>
        public static bool HandleException(Exception exceptionToHandle, string policyName)
        {
            if (exceptionToHandle == null)
                throw new ArgumentNullException("exceptionToHandle");
            if (string.IsNullOrEmpty(policyName))
                throw new ArgumentException("The policy name must not be empty.", "policyName");

            StringWriter text = new StringWriter();
            text.WriteLine("Policy: " + policyName);
            new TextExceptionFormatter(text, exceptionToHandle).Format();
            string entry = text.ToString();

            Trace.WriteLine(entry, policyName);
            lock (logLock)
            {
                File.AppendAllText(LogFilePath, entry + Environment.NewLine);
            }
            return false;
        }
    }
}
