/*
 * Abstract base for conditions that write themselves as text and read themselves back from a name
 * plus string arguments. Parent is kept out of JSON.
 */
using Elvetix.Core.ProcessAutomation.Conditions.Exceptions;
using Newtonsoft.Json;
using System;

namespace Elvetix.Core.ProcessAutomation {
    public abstract class Condition {
        public abstract string Serialize();
        public abstract bool Deserialize(string conditionName, params string[] args);

        [JsonIgnore()]
        internal Condition Parent { get; set; }

        public bool Inverted { get; set; }

        /// <summary>
        /// Throws when the count differs in either direction.
        /// </summary>
        protected void AssertArgumentCount(string[] args, int count) {
            if (args.Length != count) throw new InvalidNumberOfArguments("Invalid number of arguments.", args.Length, count);
        }

        protected string Serialize(string conditionName, params string[] args) {
            string text = "@";

            if (this.Inverted) text += "!";
            
            text += conditionName;
            text += "(";
            // Example: Inverted, name "Eq" and args "a'b" and null give @!Eq('a\'b',''); a null
            // argument becomes empty quotes.
            for(int i=0; i<args.Length; i++) {
                if (i > 0) text += ",";
                string arg = args[i];
                if (arg != null) arg = arg.Replace("'", "\\'");
                text += "'" + arg + "'";
            }
            text += ")";
            return text;
        }
    }
}
