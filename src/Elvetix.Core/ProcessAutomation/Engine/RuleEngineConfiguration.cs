/*
 * Settings read by ExecutionContext. Missing variables become empty text by default, and
 * MissingVarValue is read only under ReplaceWithValue.
 */
namespace Elvetix.Core.ProcessAutomation.Engine {
    public class RuleEngineConfiguration {
        public RuntimeVariableCollection InitialContextVars { get; private set; } = new RuntimeVariableCollection();

        public bool StringComparisonIgnoreCase { get; set; } = true;

        public MissingVarBehavior MissingVarBehavior { get; set; }

        public string MissingVarValue { get; set; }

        public RuleEngineConfiguration() {
            this.MissingVarBehavior = MissingVarBehavior.ReplaceEmpty;
        }
    }
}
