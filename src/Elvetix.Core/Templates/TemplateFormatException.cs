/*
 * Exception for malformed template text, carrying a character position and a line number. ToString
 * reports the message, position and line.
 */
using System;

namespace Elvetix.Core.Templates
{
	public class TemplateFormatException : ApplicationException
    {
        #region ctor

        public TemplateFormatException(string message, int position, int lineNumber) : base(message)
        {
            this.Position = position;
            this.LineNumber = lineNumber;
        }

        /// <summary>
        /// This overload leaves Position and LineNumber at their default of zero, so ToString shows
        /// 0 for both.
        /// </summary>
        public TemplateFormatException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        #endregion

        #region Properties
        
        public int Position { get; private set; }

        public int LineNumber { get; private set; }

        #endregion

        #region Methods

        public override string ToString()
        {
            return string.Format("Message: {0}, Position: {1}, Line Number: {2}", this.Message, this.Position, this.LineNumber);
        }
        #endregion
    }
}
