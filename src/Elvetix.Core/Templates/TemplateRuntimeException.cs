/*
 * Exception thrown while evaluating or applying constructs, for example on invalid children or a
 * failed helper call.
 */
using System;

namespace Elvetix.Core.Templates
{
	public class TemplateRuntimeException : ApplicationException
    {
        #region ctor
        public TemplateRuntimeException(string message)
            : base(message)
        {
        }

        public TemplateRuntimeException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        #endregion
    }
}
