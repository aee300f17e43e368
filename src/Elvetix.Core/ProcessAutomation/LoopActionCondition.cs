/*
 * Abstract base for loop conditions, adding nothing to ActionCondition.
 */
namespace Elvetix.Core.ProcessAutomation {
    public abstract class LoopActionCondition : ActionCondition {

    }
}
