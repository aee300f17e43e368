/*
 * Root of the condition parsing errors, so format, name and argument-count failures can be caught
 * together.
 */
using System;
using Elvetix.Core.Lexer;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ProcessAutomation.Conditions.Exceptions
{
    public class InvalidExpressionException : Exception
    {
        public InvalidExpressionException() : base() { }
        public InvalidExpressionException(string message) : base(message) { }
        public InvalidExpressionException(string message, Exception innerException) : base(message, innerException) { }
    }
}
