/*
 * Plain data for one highlight condition: field, comparison value, comparison kind, case
 * sensitivity and whether to invert the result.
 */
namespace Elvetix.Core.HighlightRules2
{
	public class Condition
	{
		public string Field { get; set; }
		public string Value { get; set; }
		public bool CaseSensitiveCompare { get; set; }
		public ComparisonType CommparisonOperator { get; set; }
		public bool InvertComparison { get; set; }


		//////////////////////////////////////////////////////////////////////
		public Condition()
		{
		}
	}
}
