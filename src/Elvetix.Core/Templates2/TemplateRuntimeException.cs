/*
 * Exception type with message-only and message-plus-inner-exception constructors that pass
 * straight to Exception.
 */
using System;

namespace Elvetix.Core.Templates2
{
    public class TemplateRuntimeException : Exception
    {
        public TemplateRuntimeException(string message) : base(message)
        {
        }
        public TemplateRuntimeException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
