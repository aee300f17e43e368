using System;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// Raised by VariableConstruct.Validate when a variable has more than one child or a
	/// non-variable child.
	/// </summary>
	public class InvalidConstructException : ApplicationException
	{
		// Exception for constructs that are provided by blocks or helpers that are not implmented in
		// a compliant way.
		public InvalidConstructException()
		{
		}

		public InvalidConstructException(string message)
			: base(message)
		{
		}

		public InvalidConstructException(string message, Exception innerException)
			: base(message, innerException)
		{
		}
	}
}
