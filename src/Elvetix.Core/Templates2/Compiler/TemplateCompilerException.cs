/*
 * Exception type whose two constructors, message only and message with an inner exception, pass
 * straight to Exception.
 */
using System;

namespace Elvetix.Core.Templates2.Compiler
{
    public class TemplateCompilerException : Exception
    {
        public TemplateCompilerException(string message) : base(message)
        {
        }
        public TemplateCompilerException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
