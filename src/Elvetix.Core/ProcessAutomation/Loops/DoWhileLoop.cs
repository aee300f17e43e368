/*
 * DoWhileLoop adds no members to LoopActionCondition.
 */
namespace Elvetix.Core.ProcessAutomation.Loops {
    public class DoWhileLoop : LoopActionCondition {

    }
}
