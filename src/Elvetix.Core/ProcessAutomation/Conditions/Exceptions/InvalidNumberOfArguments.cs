/*
 * Expression error recording how many arguments a condition got and how many it needed.
 */
namespace Elvetix.Core.ProcessAutomation.Conditions.Exceptions
{
	public class InvalidNumberOfArguments :  InvalidExpressionException
	{
		public InvalidNumberOfArguments(string message, int suppliedArguments, int requiredArguments) : base(message)
		{
			SuppliedArguments = suppliedArguments;
			RequiredArguments = requiredArguments;
		}

		public int SuppliedArguments { get; set; }
		public int RequiredArguments { get; set; }
	}
}
