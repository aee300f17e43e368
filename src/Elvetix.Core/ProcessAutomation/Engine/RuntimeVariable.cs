/*
 * A named string value used during rule execution, identified by its name without regard to case.
 * Equals accepts another RuntimeVariable or a plain string, and RuntimeVariableCollection relies
 * on this when it finds and replaces entries. IsValueTrue reads the text as a boolean.
 */
using Elvetix.Core.ProcessAutomation.Engine.Exceptions;
using System;

namespace Elvetix.Core.ProcessAutomation.Engine {
    /// <summary>
    /// Represents a variable in a rule execution context.
    /// </summary>
    public class RuntimeVariable {
        /// <summary>
        /// Rejects null or empty names, so Name is never empty on instances made this way.
        /// </summary>
        public RuntimeVariable(string name) {
            if (string.IsNullOrEmpty(name)) {
                throw new ArgumentNullException("the variable name cannot be empty");
            }
            this.Name = name;
        }

        public RuntimeVariable(RuntimeVariable var) {
            this.Name = var.Name;
            this.Value = var.Value;
            this.Source = var.Source;
        }

        public string Name { get; private set; }

        public string Value { get; set; }

        public object Source { get; set; }

        public override int GetHashCode() {
            return this.Name.GetHashCode();
        }

        public override bool Equals(object obj) {
            if (this == obj) return true;

            if(obj is RuntimeVariable) {
                return string.Equals(((RuntimeVariable)obj).Name, this.Name, StringComparison.OrdinalIgnoreCase);
            } else if(obj is string) {
                return string.Equals((string)obj, this.Name, StringComparison.OrdinalIgnoreCase);
            }

            return false;
        }

        public bool IsStateVariable {
            get { return AutomationHelper.IsStateVariable(this.Name); }
        }

        public bool IsGlobalVariable {
            get { return AutomationHelper.IsGlobalVariable(this.Name); }
        }

        public override string ToString() {
            return this.Name + ":  " + this.Value;
        }

        /// <summary>
        /// Trims the value, treats any integer as true unless it is zero, and otherwise accepts
        /// only "true" in any case. Examples: " 2 " is true, "0" is false, "TRUE" is true, "yes" is
        /// false, and null or blank is false.
        /// </summary>
        public bool IsValueTrue {
            get {
                if (this.Value == null) return false;
                if (string.IsNullOrEmpty(this.Value.Trim())) return false;
                string value = this.Value.Trim();
                int valueInt = 0;
                if (int.TryParse(value, out valueInt)) {
                    return valueInt != 0;
                }

                return value.Equals("true", StringComparison.OrdinalIgnoreCase);
            }
        }

        public bool BooleanValue {
            get { return this.IsValueTrue; }
        }
    }
}
