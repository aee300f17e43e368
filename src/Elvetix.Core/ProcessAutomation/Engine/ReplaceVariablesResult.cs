/*
 * Carries ReplaceVariables output: InputText is the original string and Value is the substituted
 * text, which stays null for null or empty input.
 */
using Elvetix.Core.ProcessAutomation.Engine.Exceptions;
using System.Collections.Generic;

namespace Elvetix.Core.ProcessAutomation.Engine {
    public class ReplaceVariablesResult {

        public bool Succeeded { get; set; }

        public List<string> MissingVariables { get; private set; } = new List<string>();
        
        public string InputText { get; set; }

        public string Value { get; set; }

    }
}
