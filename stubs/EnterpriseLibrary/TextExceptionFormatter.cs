// Stand-in for Enterprise Library's TextExceptionFormatter (Exception Handling Application Block):
// writes an exception and its inner exceptions as plain text to a TextWriter.
using System;
using System.Globalization;
using System.IO;

namespace Microsoft.Practices.EnterpriseLibrary.ExceptionHandling
{
    public class TextExceptionFormatter : ExceptionFormatter
    {
        private readonly TextWriter writer;
        private int innerDepth;

        public TextExceptionFormatter(TextWriter writer, Exception exception)
            : base(exception)
        {
            if (writer == null)
                throw new ArgumentNullException("writer");
            this.writer = writer;
        }

        public TextWriter Writer
        {
            get { return writer; }
        }

        protected override void WriteException(Exception exceptionToFormat, Exception outerException)
        {
            if (outerException != null)
            {
                innerDepth++;
                writer.WriteLine();
                writer.WriteLine("Inner Exception (" + innerDepth + ")");
            }
            writer.WriteLine("======================================");
            base.WriteException(exceptionToFormat, outerException);
        }

        protected override void WriteDescription()
        {
            writer.WriteLine("An exception of type '{0}' occurred and was caught.", Exception.GetType().FullName);
            writer.WriteLine(new string('-', 70));
        }

        protected override void WriteDateTime(DateTime utcTime)
        {
            writer.WriteLine(utcTime.ToLocalTime().ToString("G", CultureInfo.InvariantCulture));
            writer.WriteLine("Machine: " + Environment.MachineName);
            writer.WriteLine("App Domain: " + AppDomain.CurrentDomain.FriendlyName);
            writer.WriteLine();
        }

        protected override void WriteExceptionType(Type exceptionType)
        {
            writer.WriteLine("Type : " + exceptionType.AssemblyQualifiedName);
        }

        protected override void WriteMessage(string message)
        {
            writer.WriteLine("Message : " + message);
        }

        protected override void WriteSource(string source)
        {
            writer.WriteLine("Source : " + source);
        }

        protected override void WriteHelpLink(string helpLink)
        {
            writer.WriteLine("Help link : " + helpLink);
        }

        protected override void WritePropertyInfo(string name, object value)
        {
            writer.WriteLine(name + " : " + (value == null ? "NULL" : value.ToString()));
        }

        protected override void WriteStackTrace(string stackTrace)
        {
            writer.WriteLine("Stack Trace : " + (string.IsNullOrEmpty(stackTrace) ? "The stack trace is unavailable." : stackTrace));
        }
    }
}
