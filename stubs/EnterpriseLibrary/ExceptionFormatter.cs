// Stand-in for Enterprise Library's ExceptionFormatter (Exception Handling Application Block):
// walks an exception and its inner exceptions and hands each part to the Write* methods of a
// concrete formatter.
using System;
using System.Collections;
using System.Reflection;

namespace Microsoft.Practices.EnterpriseLibrary.ExceptionHandling
{
    public abstract class ExceptionFormatter
    {
        private readonly Exception exception;

        protected ExceptionFormatter(Exception exception)
        {
            if (exception == null)
                throw new ArgumentNullException("exception");
            this.exception = exception;
        }

        public Exception Exception
        {
            get { return exception; }
        }

        /// <summary>Writes the description, the time and then each exception of the chain, outermost first.</summary>
        public virtual void Format()
        {
            WriteDescription();
            WriteDateTime(DateTime.UtcNow);
            WriteException(exception, null);
        }

        protected virtual void WriteException(Exception exceptionToFormat, Exception outerException)
        {
            WriteExceptionType(exceptionToFormat.GetType());
            WriteMessage(exceptionToFormat.Message);
            WriteSource(exceptionToFormat.Source);
            WriteHelpLink(exceptionToFormat.HelpLink);
            WriteReflectionInfo(exceptionToFormat);
            WriteStackTrace(exceptionToFormat.StackTrace);

            if (exceptionToFormat.InnerException != null)
                WriteException(exceptionToFormat.InnerException, exceptionToFormat);
        }

        /// <summary>Writes the public properties an exception type adds beyond those written above.</summary>
        protected virtual void WriteReflectionInfo(Exception exceptionToFormat)
        {
            foreach (PropertyInfo property in exceptionToFormat.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public))
            {
                switch (property.Name)
                {
                    case "Message":
                    case "Source":
                    case "HelpLink":
                    case "StackTrace":
                    case "InnerException":
                        continue;
                }
                if (property.GetIndexParameters().Length > 0 || !property.CanRead)
                    continue;

                object value;
                try
                {
                    value = property.GetValue(exceptionToFormat, null);
                }
                catch (TargetInvocationException)
                {
                    value = "<unavailable>";
                }

                IDictionary dictionary = value as IDictionary;
                if (dictionary != null)
                {
                    foreach (DictionaryEntry entry in dictionary)
                        WritePropertyInfo(property.Name + "[" + entry.Key + "]", entry.Value);
                }
                else
                {
                    WritePropertyInfo(property.Name, value);
                }
            }
        }

        protected abstract void WriteDescription();
        protected abstract void WriteDateTime(DateTime utcTime);
        protected abstract void WriteExceptionType(Type exceptionType);
        protected abstract void WriteMessage(string message);
        protected abstract void WriteSource(string source);
        protected abstract void WriteHelpLink(string helpLink);
        protected abstract void WritePropertyInfo(string name, object value);
        protected abstract void WriteStackTrace(string stackTrace);
    }
}
