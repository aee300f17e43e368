/*
 * Base for rule execution errors; catching it also catches MissingVarException, which derives from
 * it.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Engine.Exceptions {
    public class RuleEngineExecutionException : Exception {

        public RuleEngineExecutionException() : base() { }

        public RuleEngineExecutionException(string message) : base(message) { }

        public RuleEngineExecutionException(string message, Exception ex) : base(message, ex) { }
    }
}
