/*
 * Reports a condition name that no supported condition type would take, keeping the name and,
 * through the second constructor, where it began in the text.
 */
namespace Elvetix.Core.ProcessAutomation.Conditions.Exceptions
{
	public class InvalidConditionException : InvalidFormatException
	{
        public InvalidConditionException(string conditionName) : base("Invalid condition name: " + conditionName)
        {
            ConditionName = conditionName;
        }

        public InvalidConditionException(string conditionName, int startPos) : base("Invalid condition name: " + conditionName, startPos)
        {
            ConditionName = conditionName;
        }

        public string ConditionName { get; set; }
    }
}
