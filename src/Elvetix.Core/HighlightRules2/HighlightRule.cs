/*
 * Rule type with only an empty constructor and no other members.
 */
namespace Elvetix.Core.HighlightRules2
{
	public class HighlightRule
	{
		public HighlightRule()
		{
		}
	}
}
