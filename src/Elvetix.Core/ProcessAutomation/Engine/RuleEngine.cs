using Elvetix.Core.ProcessAutomation.Engine.Exceptions;

namespace Elvetix.Core.ProcessAutomation.Engine {
    /// <summary>
    /// Represents a rule execution engine.
    /// </summary>
    public class RuleEngine {

        /// <summary>
        /// ExecutionContext reads this on every replacement, so setting it to null breaks
        /// replacement.
        /// </summary>
        public RuleEngineConfiguration Configuration { get; set; } = new RuleEngineConfiguration();

    }
}
