/*
 * Thrown by ExecutionContext.ReplaceVariables for an unknown variable; VarName holds it.
 */
namespace Elvetix.Core.ProcessAutomation.Engine.Exceptions {
    public class MissingVarException : RuleEngineExecutionException {
        public MissingVarException(string varName) {
            this.VarName = varName;
        }

        public string VarName { get; private set; }
    }
}
