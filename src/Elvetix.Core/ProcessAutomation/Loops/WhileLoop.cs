/*
 * Loop condition named "While Loop", declared for every Android client process.
 */
using Elvetix.Core.ProcessAutomation.Conditions;
namespace Elvetix.Core.ProcessAutomation.Loops {
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[Condition("While Loop")]
	public class WhileLoop : LoopActionCondition {
	}
}
