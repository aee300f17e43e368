/*
 * Expression error that can carry the index in the source text where the problem was found.
 */
using System;
using Elvetix.Core.Lexer;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ProcessAutomation.Conditions.Exceptions
{
    public class InvalidFormatException : InvalidExpressionException 
	{
		public InvalidFormatException(string message) : base(message)
		{
		}

		public InvalidFormatException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public InvalidFormatException(string message, int startIndex) : base(message)
		{
			StartIndex = startIndex;
		}

		public InvalidFormatException(string message, int startIndex, Exception innerException) : base(message, innerException)
		{
			StartIndex = startIndex;
		}

        /// <summary>
        /// Stays 0 when a constructor without startIndex is used, which looks the same as an error
        /// at the first character.
        /// </summary>
        public int StartIndex { get; set; }
	}
}
