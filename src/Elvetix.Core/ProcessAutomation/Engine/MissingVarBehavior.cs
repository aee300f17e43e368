/*
 * Selects how ReplaceVariables treats an unknown variable reference.
 */
namespace Elvetix.Core.ProcessAutomation.Engine {
    public enum MissingVarBehavior {
        ThrowException,

        ReplaceWithValue,

        ReplaceEmpty
    }
}
